Imports System.IO
Imports BeamData
Imports ForceForm
Imports Maths
Imports DataIO
''' <summary>
''' Holds one anchorage layout: header values for material, anchors, rod model and two
''' radius/coefficient pairs, plus eight parallel per-segment arrays sized by Count. AutoPreData
''' fills it from girder geometry, ShowPreData puts it on a 变高度梁模板 form, GetFormData reads the edits
''' back, and Write and Input store it in a binary file.
''' </summary>
Public Class PreModelB4
    Public Material As String
    Public LeftAnchor As String
    Public RightAnchor As String
    ''' <summary>
    ''' Number of segments. Input, Write, ShowPreData and GetFormData all loop to Count - 1 instead
    ''' of checking the array bounds.
    ''' </summary>
    Public Count As Integer
    Public ModelId As String
    Public StartRadius As Double
    Public EndRadius As Double
    Public StartCoefficient As Double
    Public EndCoefficient As Double
    Public Lengths() As Double
    Public Depths() As Double
    Public XCoords() As Double
    Public YCoords() As Double
    ''' <summary>
    ''' The four text arrays hold anchor offsets joined with "+", as AutoPreData builds them, e.g.
    ''' "1.050+1.450".
    ''' </summary>
    Public XTextTop() As String
    Public YTextTop() As String
    Public XTextBottom() As String
    Public YTextBottom() As String
    Public UserID As String
    Public FileID As String
    ''' <summary>
    ''' Passed to GetModelPath, so the same FileID resolves to a different file in each mode.
    ''' </summary>
    Private RailwayMode As Boolean
    ''' <summary>
    ''' Leaves UserID and FileID unset, so FileName is built from empty identifiers unless those
    ''' fields are assigned afterwards.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal UserID As String, ByVal Railway As Boolean, ByVal FileID As String)
        Me.UserID = UserID
        Me.FileID = FileID
        Me.RailwayMode = Railway
    End Sub
    Public Overridable ReadOnly Property FileName() As String
        Get
            ' Path is the model folder, then "\", then FileID and ".pre". Input and Write both go
            ' through this property, so an override redirects both.
            Return DataIO.BeamMain.GetModelPath(Me.UserID, Me.RailwayMode) & "\" & Me.FileID & ".pre"
        End Get
    End Property
    Public Sub Input()
        ' Resume Next skips any failed read and carries on, so a short file can leave some fields
        ' filled and others at their earlier values.
        On Error Resume Next
        ' A missing file returns without touching any field.
        If File.Exists(FileName) = False Then Exit Sub
        Dim j As Integer
        FileOpen(1, FileName, OpenMode.Binary)
        Seek(1, 1)
        ' Fields are read in exactly the order Write puts them. A field that is added or moved
        ' needs the same change in both methods, or every later value is misread.
        FileGetObject(1, Material)
        FileGetObject(1, LeftAnchor)
        FileGetObject(1, RightAnchor)
        FileGetObject(1, ModelId)
        FileGetObject(1, StartRadius)
        FileGetObject(1, EndRadius)
        FileGetObject(1, StartCoefficient)
        FileGetObject(1, EndCoefficient)
        FileGetObject(1, Count)
        If Count > 0 Then
            ' Arrays are only resized when Count > 0; with zero they keep their previous contents.
            ReDim Lengths(0 To Count - 1), Depths(0 To Count - 1), XCoords(0 To Count - 1), YCoords(0 To Count - 1)
            ReDim XTextTop(0 To Count - 1), YTextTop(0 To Count - 1), XTextBottom(0 To Count - 1), YTextBottom(0 To Count - 1)
            ' Each segment's eight values are stored together, segment after segment, not array by
            ' array.
            For j = 0 To Count - 1
                FileGetObject(1, Lengths(j))
                FileGetObject(1, Depths(j))
                FileGetObject(1, XCoords(j))
                FileGetObject(1, YCoords(j))
                FileGetObject(1, XTextTop(j))
                FileGetObject(1, YTextTop(j))
                FileGetObject(1, XTextBottom(j))
                FileGetObject(1, YTextBottom(j))
            Next
        End If
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Writes the sequence Input reads: eight header fields, then Count, then the eight values of
    ''' each segment in turn.
    ''' </summary>
    Public Sub Write()
        Dim j As Integer
        FileOpen(6, FileName, OpenMode.Binary)
        FilePutObject(6, Material)
        FilePutObject(6, LeftAnchor)
        FilePutObject(6, RightAnchor)
        FilePutObject(6, ModelId)
        FilePutObject(6, StartRadius)
        FilePutObject(6, EndRadius)
        FilePutObject(6, StartCoefficient)
        FilePutObject(6, EndCoefficient)
        FilePutObject(6, Count)
        ' Every array must hold at least Count entries, or the indexing below fails.
        If Count > 0 Then
            For j = 0 To Count - 1
                FilePutObject(6, Lengths(j))
                FilePutObject(6, Depths(j))
                FilePutObject(6, XCoords(j))
                FilePutObject(6, YCoords(j))
                FilePutObject(6, XTextTop(j))
                FilePutObject(6, YTextTop(j))
                FilePutObject(6, XTextBottom(j))
                FilePutObject(6, YTextBottom(j))
            Next
        End If
        FileClose(6)
    End Sub

    ''' <summary>
    ''' Builds a default layout from the girder geometry and shows it on the form without calling
    ''' Write. Both Arm(0) and Arm(1) are read, so at least two arms are needed.
    ''' </summary>
    Public Shared Sub AutoPreData(ByVal MyForm As 变高度梁模板, ByVal Edge As BeamData.PlaneSide, ByVal DataWeb As PreModelB1, ByVal Arm() As ArmData)
        ' A girder with one span or fewer gets no layout, and the form is left unchanged.
        If Edge.Datas.SizeData.SpanNum <= 1 Then Exit Sub
        Dim w1 As Double
        w1 = Arm(0).Xj(UBound(Arm(0).Xj)) - Arm(0).PierCenterX
        Dim L1 As Double
        L1 = Edge.Datas.SizeData.SpansL(1) / 2 - w1
        L1 = L1 * 2
        Dim MyData As New PreModelB4   '初始化并新建
        With MyData
            '初始迭代
            .Material = "C40混凝土"
            .LeftAnchor = "C-HRB335  ，GB≤M24锚固"
            .RightAnchor = "C-HRB335  ，GB≤M24锚固"
            .ModelId = "高强螺杆(GLM)30x1000，钢材Q460"
            .StartRadius = 5
            .EndRadius = 5
            .StartCoefficient = 2
            .EndCoefficient = 2
            Dim u As Integer
            ' An upper bound above 1 means at least three webs, which turns on the middle-web
            ' (bottom) offsets below.
            u = UBound(Edge.Datas.Webs)
            Dim Webs As List(Of BeamData.WebSec)
            Webs = BeamData.Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
            Dim Zn, Wk, Hk As Double, C1, C2, C3 As Double
            ' Zn picks one of four top-offset patterns. For j = 0 and 1, pattern k lists k
            ' anchors.
            Zn = PublicClass.GetWebPreNumZ(Webs(0).WebH)
            C1 = Webs(0).WebH  '中心内侧边梁高
            C2 = Webs(1).WebH   '中心实腹梁高
            '开始计算
            Wk = Edge.Datas.OutSec(0).LeftWEBi    'i偏转角
            ' Hk scales by the web slope: Wk = 0.75 gives (1 + 0.5625)^0.5 = 1.25.
            Hk = (1 + Wk ^ 2) ^ 0.5   '偏转投影面积系数
            '------结构构件参数---------
            Dim d0 As Integer
            ' d0 is the upper bound of Xi. The loop reads Xi(j + 1) and Xj(j + 1) up to index d0,
            ' so Xj needs at least d0 + 1 entries too.
            d0 = UBound(Arm(0).Xi) '数据个数
            .Count = d0
            ReDim .Lengths(0 To d0 - 1), .Depths(0 To d0 - 1), .XCoords(0 To d0 - 1), .YCoords(0 To d0 - 1)
            ReDim .XTextTop(0 To d0 - 1), .YTextTop(0 To d0 - 1), .XTextBottom(0 To d0 - 1), .YTextBottom(0 To d0 - 1)
            Dim j As Integer, i As Integer
            Dim dh, W3, W4, W5, W7, W10 As Double
            Dim SideData1 As DataIO.DeckSecData
            Dim W0 As Double
            Dim DeltaW As Double, WWf As Double
            Dim Za(), Zb() As Double '支座距离
            Dim Za1(), Zb1() As Double '集合1
            Dim WebData As PreModelB1
            WebData = DataWeb
            W0 = WebData.SpaceM '实腹梁间距
            ' A zero spacing falls back to 0.3. Only the Zn 1 and 2 branches use W0; the Zn 3 and
            ' 4 branches read SpaceM directly.
            If W0 = 0 Then W0 = 0.3
            For j = 0 To d0 - 1
                '1.------计算Li------
                dh = Arm(0).Xj(j + 1) - Arm(0).Xi(j + 1)
                W3 = Arm(0).Xj(j + 1) - 0.7 * dh
                W4 = Arm(1).PierCenterX - (Arm(0).Xj(j + 1) - 0.7 * dh - Arm(0).PierCenterX)
                WWf = W4 - W3
                '----------
                Webs = BeamData.Web.GetMidWeb(Edge, W3)
                W5 = Webs(0).WebH   'Webs(0) 左
                W7 = Webs(1).WebH   'Webs(1) 右
                SideData1 = Edge.Datas.LowDeck.GetMidDeck(W3)
                C3 = SideData1.H
                W10 = C3 + 0.3 - DeltaW
                ' The second segment (j = 1) takes DeltaW 0.27 and every other segment takes 0.15.
                ' The value goes to Depths and lowers YCoords.
                If j = 1 Then '第一跨
                    DeltaW = 0.27
                Else
                    DeltaW = 0.15
                End If
                i = Int(j / 2)
                ' For j = 0 and 1 every anchor of the group is listed. From j = 2 a single offset
                ' moves out by 0.2 per segment, so j = 3 adds 0.4.
                If Zn = 1 Then '单支点
                    ReDim Za(0 To 0), Zb(0 To 0)
                    If j <= 1 Then
                        Za(0) = C1 / 2 * Hk
                    Else
                        Za(0) = C1 / 2 * Hk + (j - 1) * 0.2
                    End If
                    ' Zb is never below Za or below W5 * Hk + 0.25: Za = 1.0, W5 = 1.0 and Hk =
                    ' 1.25 give Zb = 1.5.
                    Zb(0) = System.Math.Max(Za(0), W5 * Hk + 0.25)
                ElseIf Zn = 2 Then
                    ReDim Za(0 To 1), Zb(0 To 1)
                    If j <= 1 Then
                        ' Example: C1 = 2, Hk = 1.25 and SpaceS = 0.4 give Za = 1.05 and 1.45.
                        ' With W5 = 1.0, Zb(0) = max(1.05, 1.5) = 1.5 and Zb(1) = 1.9.
                        Za(0) = C1 / 2 * Hk - WebData.SpaceS / 2
                        Za(1) = C1 / 2 * Hk + WebData.SpaceS / 2
                        Zb(0) = System.Math.Max(Za(0), W5 * Hk + 0.25)
                        ' Later Zb entries keep the SpaceS pitch from Zb(0) rather than following
                        ' their own Za values.
                        Zb(1) = Zb(0) + WebData.SpaceS
                    Else
                        ReDim Za(0 To 0), Zb(0 To 0)
                        Za(0) = C1 / 2 * Hk + WebData.SpaceS / 2 + (j - 1) * 0.2
                        Zb(0) = System.Math.Max(Za(0), W5 * Hk + 0.25)
                    End If
                ElseIf Zn = 3 Then
                    If j <= 1 Then
                        ReDim Za(0 To 2), Zb(0 To 2)
                        Za(0) = C1 / 2 * Hk - WebData.SpaceS
                        Za(1) = C1 / 2 * Hk
                        Za(2) = C1 / 2 * Hk + WebData.SpaceS
                        Zb(0) = System.Math.Max(Za(0), W5 * Hk + 0.25)
                        Zb(1) = Zb(0) + WebData.SpaceS
                        Zb(2) = Zb(1) + WebData.SpaceS
                    Else
                        ReDim Za(0 To 0), Zb(0 To 0)
                        Za(0) = C1 / 2 * Hk + WebData.SpaceS + (j - 1) * 0.2
                        Zb(0) = System.Math.Max(Za(0), W5 * Hk + 0.25)
                    End If
                ElseIf Zn = 4 Then
                    If j = 0 Or j = 1 Then
                        ReDim Za(0 To 3), Zb(0 To 3)
                        ' The four anchors sit symmetrically around C1 / 2 * Hk, at half and
                        ' one-and-a-half spacings.
                        Za(0) = C1 / 2 * Hk - 1.5 * WebData.SpaceS
                        Za(1) = C1 / 2 * Hk - 0.5 * WebData.SpaceS
                        Za(2) = C1 / 2 * Hk + 0.5 * WebData.SpaceS
                        Za(3) = C1 / 2 * Hk + 1.5 * WebData.SpaceS
                        Zb(0) = System.Math.Max(Za(0), W5 * Hk + 0.25) '中心距—零点中心的距离
                        Zb(1) = Zb(0) + WebData.SpaceS
                        Zb(2) = Zb(1) + WebData.SpaceS
                        Zb(3) = Zb(2) + WebData.SpaceS
                    Else
                        ReDim Za(0 To 0), Zb(0 To 0)
                        Za(0) = C1 / 2 * Hk + 1.5 * WebData.SpaceS + (j - 1) * 0.2
                        Zb(0) = System.Math.Max(Za(0), W5 * Hk + 0.25)
                    End If
                End If
                ' Bottom offsets are computed only for girders with more than two webs. Otherwise
                ' XTextBottom and YTextBottom stay unset for every segment.
                If u > 1 Then '实腹梁
                    If Zn = 1 Or Zn = 2 Then
                        ReDim Za1(0 To 1), Zb1(0 To 1)
                        If j <= 1 Then
                            ' The offsets are symmetric about zero, and from j = 2 both move
                            ' outward by 0.2 per segment.
                            Za1(0) = -W0 / 2
                            Za1(1) = W0 / 2
                        Else
                            Za1(0) = -W0 / 2 - (j - 1) * 0.2
                            Za1(1) = W0 / 2 + (j - 1) * 0.2
                        End If
                        ' Each side is pushed out to at least W7 / 2 + 0.25: W0 = 0.3 and W7 = 1.0
                        ' give Za1 = ±0.15 and Zb1 = ±0.75.
                        Zb1(0) = System.Math.Min(Za1(0), -(W7 / 2 + 0.25))
                        Zb1(1) = System.Math.Max(Za1(1), W7 / 2 + 0.25)

                    ElseIf Zn = 3 Or Zn = 4 Then
                        ReDim Za1(0 To 3), Zb1(0 To 3)
                        If j = 0 Or j = 1 Then
                            Za1(0) = -1.5 * WebData.SpaceM
                            Za1(1) = -0.5 * WebData.SpaceM
                            Za1(2) = 0.5 * WebData.SpaceM
                            Za1(3) = 1.5 * WebData.SpaceM
                            ' Only the inner pair is clamped against W7. The outer pair is then
                            ' placed 0.25 further out, whatever Za1(0) and Za1(3) are.
                            Zb1(1) = System.Math.Min(Za1(1), -(W7 / 2 + 0.25))
                            Zb1(0) = Zb1(1) - 0.25
                            Zb1(2) = System.Math.Max(Za1(2), W7 / 2 + 0.25)
                            Zb1(3) = Zb1(2) + 0.25
                        Else
                            ReDim Za1(0 To 1), Zb1(0 To 1)
                            Za1(0) = -1.5 * WebData.SpaceM - (j - 1) * 0.2
                            Za1(1) = 1.5 * WebData.SpaceM + (j - 1) * 0.2
                            Zb1(0) = System.Math.Min(Za1(0), -(W7 / 2 + 0.25))
                            Zb1(1) = System.Math.Max(Za1(1), W7 / 2 + 0.25)
                        End If
                    End If
                End If
                ' FormatNumber rounds to three decimals, and the string converts back to Double on
                ' assignment.
                .Lengths(j) = FormatNumber(WWf, 3)
                .Depths(j) = FormatNumber(DeltaW, 3)
                .XCoords(j) = 1.5
                ' Example: C3 = 1.8 at j = 1 gives 1.8 + 0.26 - 0.27 = 1.79.
                .YCoords(j) = FormatNumber(C3 + 0.26 - DeltaW, 2)
                Dim s1, s2 As String
                s1 = "" : s2 = ""
                ' Joins the offsets in order with "+"; a single offset has no separator.
                For i = 0 To UBound(Za)
                    If i = 0 Then
                        s1 = FormatNumber(Za(i), 3)
                        s2 = FormatNumber(Zb(i), 3)
                    Else
                        s1 = s1 + "+" + FormatNumber(Za(i), 3)
                        s2 = s2 + "+" + FormatNumber(Zb(i), 3)
                    End If
                Next
                .XTextTop(j) = s1
                .YTextTop(j) = s2
                If u > 1 Then
                    Dim s3, s4 As String
                    s3 = "" : s4 = ""
                    For i = 0 To UBound(Za1)
                        If i = 0 Then
                            s3 = FormatNumber(Za1(i), 3)
                            s4 = FormatNumber(Zb1(i), 3)
                        Else
                            s3 = s3 + "+" + FormatNumber(Za1(i), 3)
                            s4 = s4 + "+" + FormatNumber(Zb1(i), 3)
                        End If
                    Next
                    .XTextBottom(j) = s3
                    .YTextBottom(j) = s4
                End If
            Next
            ShowPreData(MyForm, MyData)
        End With
    End Sub

    ''' <summary>
    ''' Copies a layout into the form: header values into the text controls and segments into the
    ''' grid rows.
    ''' </summary>
    Public Shared Sub ShowPreData(ByVal MyForm As 变高度梁模板, ByVal MyData As PreModelB4)
        On Error Resume Next
        ' Controls are blanked first, so a value that fails to assign under Resume Next leaves the
        ' field empty rather than showing the previous layout.
        MyForm.GetSectionSelector().Text = ""       '材料
        MyForm.GetTypeSelector().Text = ""       '左部边立杆端锚栓
        MyForm.GetTextBox6().Text = ""
        MyForm.GetSpanTextBox().Text = ""
        MyForm.GetHeightTextBox2().Text = ""
        MyForm.GetWidthTextBox2().Text = ""
        MyForm.GetEndCoefficientTextBox().Text = ""
        SystemData.EditDataGridView.Clear(MyForm.GetBeamGrid(), Nothing) '清空Grid所有行
        With MyData
            Dim i As Integer
            MyForm.GetSectionSelector().Text = MyData.Material
            ' Only LeftAnchor is shown; RightAnchor has no control here.
            MyForm.GetTypeSelector().Text = .LeftAnchor
            MyForm.GetTextBox6().Text = .ModelId
            MyForm.GetSpanTextBox().Text = .StartRadius
            MyForm.GetHeightTextBox2().Text = .EndRadius
            MyForm.GetWidthTextBox2().Text = .StartCoefficient
            MyForm.GetEndCoefficientTextBox().Text = .EndCoefficient
            ' Column 0 gets a 1-based row number. Columns 1 to 8 get the eight arrays in field
            ' order, and GetFormData reads them back at the same indexes.
            MyForm.GetBeamGrid().RowCount = .Count
            If .Count > 0 Then
                For i = 0 To .Count - 1
                    MyForm.GetBeamGrid().Rows(i).Cells(0).Value = i + 1
                    MyForm.GetBeamGrid().Rows(i).Cells(1).Value = .Lengths(i)
                    MyForm.GetBeamGrid().Rows(i).Cells(2).Value = .Depths(i)
                    MyForm.GetBeamGrid().Rows(i).Cells(3).Value = .XCoords(i)
                    MyForm.GetBeamGrid().Rows(i).Cells(4).Value = .YCoords(i)
                    MyForm.GetBeamGrid().Rows(i).Cells(5).Value = .XTextTop(i)
                    MyForm.GetBeamGrid().Rows(i).Cells(6).Value = .YTextTop(i)
                    MyForm.GetBeamGrid().Rows(i).Cells(7).Value = .XTextBottom(i)
                    MyForm.GetBeamGrid().Rows(i).Cells(8).Value = .YTextBottom(i)
                Next i
            End If
        End With
    End Sub

    ''' <summary>
    ''' Does the reverse of ShowPreData: fills MyData from the controls and grid using the same
    ''' column order.
    ''' </summary>
    Public Shared Sub GetFormData(ByVal MyForm As 变高度梁模板, ByRef MyData As PreModelB4)
        ' Under Resume Next, a text that does not convert to Double skips that assignment, so the
        ' field keeps its prior value.
        On Error Resume Next
        With MyData
            Dim i As Integer
            .Material = MyForm.GetSectionSelector().Text
            .LeftAnchor = MyForm.GetTypeSelector().Text
            ' Both anchors take the text of the one type selector, so afterwards they are always
            ' equal.
            .RightAnchor = MyForm.GetTypeSelector().Text
            .ModelId = MyForm.GetTextBox6().Text
            .StartRadius = MyForm.GetSpanTextBox().Text
            .EndRadius = MyForm.GetHeightTextBox2().Text
            .StartCoefficient = MyForm.GetWidthTextBox2().Text
            .EndCoefficient = MyForm.GetEndCoefficientTextBox().Text
            ' The row count comes from the grid helper with column 0, not from RowCount. Column 0
            ' itself, the row number, is never read back.
            .Count = SystemData.EditDataGridView.GetDataRowCount(MyForm.GetBeamGrid(), 0)
            ' With zero rows the arrays are not reallocated, but Count is 0, so Write and
            ' ShowPreData ignore them.
            If .Count > 0 Then
                ReDim MyData.Lengths(0 To .Count - 1), MyData.Depths(0 To .Count - 1), MyData.XCoords(0 To .Count - 1), MyData.YCoords(0 To .Count - 1)
                ReDim MyData.XTextTop(0 To .Count - 1), MyData.YTextTop(0 To .Count - 1), MyData.XTextBottom(0 To .Count - 1), MyData.YTextBottom(0 To .Count - 1)
                For i = 0 To .Count - 1
                    .Lengths(i) = MyForm.GetBeamGrid().Rows(i).Cells(1).Value
                    .Depths(i) = MyForm.GetBeamGrid().Rows(i).Cells(2).Value
                    .XCoords(i) = MyForm.GetBeamGrid().Rows(i).Cells(3).Value
                    .YCoords(i) = MyForm.GetBeamGrid().Rows(i).Cells(4).Value
                    .XTextTop(i) = MyForm.GetBeamGrid().Rows(i).Cells(5).Value
                    .YTextTop(i) = MyForm.GetBeamGrid().Rows(i).Cells(6).Value
                    .XTextBottom(i) = MyForm.GetBeamGrid().Rows(i).Cells(7).Value
                    .YTextBottom(i) = MyForm.GetBeamGrid().Rows(i).Cells(8).Value
                Next i
            End If
        End With
    End Sub
End Class
