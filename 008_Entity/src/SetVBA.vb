Public Class SetVBA
    Private nCOLOR As Integer
    Private MySys As SystemData.Datas
    Public ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
    Private HeightScale As String = ""
    Private CurHeightScale As String = ""
    Private CurHeightScaleV As Double

    ''' <summary>
    ''' Stores the drawing before calling Set_Global, because Set_Global works entirely through
    ''' ThisDrawing, so constructing an instance immediately rebuilds the layers, line types and
    ''' text styles of that document.
    ''' </summary>
    Sub New(ByVal MySys As SystemData.Datas, ByVal ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument)
        '初始化
        Me.MySys = MySys
        Me.ThisDrawing = ThisDrawing
        Call Set_Global()
    End Sub

    ''' <summary>
    ''' Maps a style key to a text style name and a height factor, stored in CurHeightScale and
    ''' CurHeightScaleV. For example, with n = "框外标题", m omitted and ScaleK = 200, m becomes 200 /
    ''' 40 = 5, giving "小一号" and 5. Any other key, including an empty one, gives "缺省" and 1.
    ''' </summary>
    Private Sub GetScale(ByVal n As String, Optional ByVal m As Double = 0)
        '获取文字样式及缩放比例
        HeightScale = n
        ' A zero m means no value was passed, so an explicit 0 is always replaced by ScaleK / 40.
        If m = 0 Then m = MySys.ScaleK / 40
        ' In Visual Basic, comparing a string to Nothing matches the empty string too, so both
        ' tests catch a missing key.
        If HeightScale = Nothing Or HeightScale = "" Then HeightScale = "缺省"
        If HeightScale = "框外标题" Then
            CurHeightScale = "小一号"
            CurHeightScaleV = m
        ElseIf HeightScale = "框内标题" Then
            CurHeightScale = "小二号"
            CurHeightScaleV = m
        Else
            CurHeightScale = "缺省"
            CurHeightScaleV = 1
        End If
        Exit Sub
    End Sub

    Private Sub Set_Global()
        ' Any failing COM call is skipped and the next statement runs. A failed delete or load
        ' therefore does not stop the remaining layers and styles from being set.
        On Error Resume Next
        Dim FontFile As String = MySys.SetDWG.FontFile
        Dim BigFontFile As String = MySys.SetDWG.BigFontFile
        Dim oLs As Autodesk.AutoCAD.Interop.Common.AcadLineType
        Dim oTS As Autodesk.AutoCAD.Interop.Common.AcadTextStyle

        '图层
        Dim ThisWideL As Autodesk.AutoCAD.Interop.Common.AcadLayer                     '粗实线
        Dim ThinDashL As Autodesk.AutoCAD.Interop.Common.AcadLayer                     '细实线
        Dim CenterL As Autodesk.AutoCAD.Interop.Common.AcadLayer                     '中心线
        Dim DashL As Autodesk.AutoCAD.Interop.Common.AcadLayer                     '虚线
        Dim DimL As Autodesk.AutoCAD.Interop.Common.AcadLayer                      '标注
        Dim TextL As Autodesk.AutoCAD.Interop.Common.AcadLayer                      '文字
        Dim FrameL As Autodesk.AutoCAD.Interop.Common.AcadLayer                      '标题栏外框

        ' Layers.Add returns the existing layer when the name is already present, so running this
        ' again only reapplies the colours.
        ThisWideL = ThisDrawing.Layers.Add("粗实线")                     '粗实线
        ThinDashL = ThisDrawing.Layers.Add("细实线")                     '细实线
        CenterL = ThisDrawing.Layers.Add("中心线")                     '中心线
        DashL = ThisDrawing.Layers.Add("虚线")                     '虚线
        DimL = ThisDrawing.Layers.Add("标注")                      '标注
        TextL = ThisDrawing.Layers.Add("文字")                      '文字
        FrameL = ThisDrawing.Layers.Add("图幅框")                      '标题栏外框

        '设置色彩
        With MySys.SetDWG
            ' Colour indexes come from the settings and are cast to AcColor; the frame layer
            ' reuses the dashed-line index.
            ThisWideL.color = CType(.WideLineIndex, Autodesk.AutoCAD.Interop.Common.AcColor)
            ThinDashL.color = CType(.ThinLineIndex, Autodesk.AutoCAD.Interop.Common.AcColor)
            CenterL.color = CType(.CenterLineIndex, Autodesk.AutoCAD.Interop.Common.AcColor)
            FrameL.color = CType(.DashedLineIndex, Autodesk.AutoCAD.Interop.Common.AcColor)
            DashL.color = CType(.DashedLineIndex, Autodesk.AutoCAD.Interop.Common.AcColor)
            DimL.color = CType(.DimIndex, Autodesk.AutoCAD.Interop.Common.AcColor)
            TextL.color = CType(.TextIndex, Autodesk.AutoCAD.Interop.Common.AcColor)
            ' Keeps the text layer colour index on the instance after setup.
            nCOLOR = .TextIndex
        End With

        Dim LineType1, LineType2 As Boolean

        LineType1 = False
        LineType2 = False
        ' The name match is case-insensitive, so "CENTER" or "Center" also counts. Each line type
        ' is loaded only when missing, since Load raises an error for a line type that is already
        ' in the drawing.
        For Each oLs In ThisDrawing.Linetypes
            If StrComp(oLs.Name, "center", CompareMethod.Text) = 0 Then
                LineType1 = True
                Exit For
            End If
        Next oLs

        For Each oLs In ThisDrawing.Linetypes
            If StrComp(oLs.Name, "dashed", CompareMethod.Text) = 0 Then
                LineType2 = True
                Exit For
            End If
        Next oLs

        If LineType1 = False Then ThisDrawing.Linetypes.Load("Center", "ACAD.LIN")
        If LineType2 = False Then ThisDrawing.Linetypes.Load("Dashed", "ACAD.LIN")

        ' All seven variables start as the active style and are each replaced by a newly added
        ' style below.
        Dim bstyle, MyTextStyle, mtstyle, hstyles, sjstyle, sqstyle, Pointstyle As Autodesk.AutoCAD.Interop.Common.AcadTextStyle

        '缺省
        bstyle = ThisDrawing.ActiveTextStyle
        '基本工程
        MyTextStyle = ThisDrawing.ActiveTextStyle
        '图名
        mtstyle = ThisDrawing.ActiveTextStyle
        '大标题
        hstyles = ThisDrawing.ActiveTextStyle
        '四级
        sjstyle = ThisDrawing.ActiveTextStyle
        '说明
        sqstyle = ThisDrawing.ActiveTextStyle
        '点名
        Pointstyle = ThisDrawing.ActiveTextStyle

        '删除存在项目
        For Each oTS In ThisDrawing.TextStyles
            ' Each named style is deleted before being re-added, so it always takes the current
            ' settings. The loop stops at the first match because deleting changes the collection
            ' being enumerated.
            If StrComp(oTS.Name, "缺省", CompareMethod.Text) = 0 Then
                oTS.Delete()
                Exit For
            End If
        Next oTS

        bstyle = ThisDrawing.TextStyles.Add("缺省")
        ' Height is the settings value times the text scale, for example 2.5 × 100 = 250 drawing
        ' units.
        bstyle.Height = MySys.SetDWG.DimTextH * MySys.TextScale
        bstyle.width = MySys.SetDWG.TextWidth
        ' The default style always uses txt.shx rather than the configured font file.
        bstyle.FontFile = "txt.shx"
        bstyle.BigFontFile = BigFontFile

        '删除存在项目
        For Each oTS In ThisDrawing.TextStyles
            If StrComp(oTS.Name, "框内标题", CompareMethod.Text) = 0 Then
                oTS.Delete()
                Exit For
            End If
        Next oTS

        MyTextStyle = ThisDrawing.TextStyles.Add("框内标题")
        MyTextStyle.Height = MySys.SetDWG.DimTextH * MySys.TextScale
        MyTextStyle.width = MySys.SetDWG.TextWidth
        MyTextStyle.FontFile = FontFile
        MyTextStyle.BigFontFile = BigFontFile
        ' This is the only style made active, and it stays active after setup finishes.
        ThisDrawing.ActiveTextStyle = MyTextStyle

        '删除存在项目
        For Each oTS In ThisDrawing.TextStyles
            If StrComp(oTS.Name, "图名", CompareMethod.Text) = 0 Then
                oTS.Delete()
                Exit For
            End If
        Next oTS

        mtstyle = ThisDrawing.TextStyles.Add("图名")
        mtstyle.Height = MySys.SetDWG.HZHeight * MySys.TextScale
        mtstyle.width = MySys.SetDWG.TextWidth
        mtstyle.FontFile = FontFile
        mtstyle.BigFontFile = BigFontFile

        '删除存在项目
        For Each oTS In ThisDrawing.TextStyles
            If StrComp(oTS.Name, "大标", CompareMethod.Text) = 0 Then
                oTS.Delete()
                Exit For
            End If
        Next oTS

        hstyles = ThisDrawing.TextStyles.Add("大标")
        ' The remaining styles use fixed base heights of 3, 2, 1.8 and 2. With TextScale = 50
        ' these give 150, 100, 90 and 100.
        hstyles.Height = 3 * MySys.TextScale
        hstyles.width = MySys.SetDWG.TextWidth
        hstyles.FontFile = FontFile
        hstyles.BigFontFile = BigFontFile

        '删除存在项目
        For Each oTS In ThisDrawing.TextStyles
            If StrComp(oTS.Name, "小二号", CompareMethod.Text) = 0 Then
                oTS.Delete()
                Exit For
            End If
        Next oTS

        sjstyle = ThisDrawing.TextStyles.Add("小二号")
        sjstyle.Height = 2 * MySys.TextScale
        sjstyle.width = MySys.SetDWG.TextWidth
        sjstyle.FontFile = "txt.shx"

        '删除存在项目
        For Each oTS In ThisDrawing.TextStyles
            If StrComp(oTS.Name, "小四号", CompareMethod.Text) = 0 Then
                oTS.Delete()
                Exit For
            End If
        Next oTS

        sqstyle = ThisDrawing.TextStyles.Add("小四号")
        sqstyle.Height = 1.8 * MySys.TextScale
        sqstyle.width = MySys.SetDWG.TextWidth
        sqstyle.FontFile = "txt.shx"

        '删除存在项目
        For Each oTS In ThisDrawing.TextStyles
            If StrComp(oTS.Name, "小一号", CompareMethod.Text) = 0 Then
                oTS.Delete()
                Exit For
            End If
        Next oTS

        ' "小一号" and "小二号" end up the same height; GetScale chooses between them by key.
        Pointstyle = ThisDrawing.TextStyles.Add("小一号")
        Pointstyle.Height = 2 * MySys.TextScale
        Pointstyle.width = MySys.SetDWG.TextWidth
        Pointstyle.FontFile = FontFile
    End Sub

    ''' <summary>
    ''' Adds a block definition named LXZXX with its base point at the origin; no entities are added
    ''' to it here.
    ''' </summary>
    Private Sub DrawLXZXXBlock()
        '联系中心信息固定块
        Dim blk As Autodesk.AutoCAD.Interop.Common.AcadBlock
        ' COM point arguments need a three-element array holding x, y and z.
        Dim ins_point(2) As Double
        Dim myblocks As Autodesk.AutoCAD.Interop.Common.AcadBlocks

        '联系线性
        myblocks = ThisDrawing.Blocks
        ins_point(0) = 0 : ins_point(1) = 0 : ins_point(2) = 0
        blk = myblocks.Add(ins_point, "LXZXX")
    End Sub

#Region ""
    ''' <summary>
    ''' Shared, so it can be called without an instance. The first line of the settings file goes to
    ''' ItemPath and the second to ItemName.
    ''' </summary>
    Public Shared Sub GetFilePath(ByRef ItemPath As String, ByRef ItemName As String)
        If System.IO.File.Exists("C:\Program Files\CalleRio\PlCad.ini") Then
            ' File number 15 is fixed, so it must not already be open elsewhere when this runs.
            FileOpen(15, "C:\Program Files\CalleRio\PlCad.ini", OpenMode.Input)
            ' LineInput raises an error if the file has fewer than two lines.
            Try
                ItemPath = LineInput(15)
                ItemName = LineInput(15)
            Finally
                FileClose(15)
            End Try
        Else
            ' When the file is absent, a message is shown and both ByRef arguments keep whatever
            ' the caller passed in.
            MsgBox("PlCAD运行文件被破坏或不存在！", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
    End Sub
#End Region

End Class
