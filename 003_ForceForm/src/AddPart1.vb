''' <summary>
'''计算书正文1-13项
''' </summary>
''' <remarks></remarks>
Public Class AddPart1
    Private Size As DataIO.BeamSize
    Private WordDoc As Microsoft.Office.Interop.Word.Document
    Private WordText As Microsoft.Office.Interop.Word.Paragraphs
    Private Part1Text As Part1
    Private ShowMsg As FormSet.ShowMsg

    ''' <summary>
    ''' mNumLv1 is the index into Part1Text.Title for the next heading, mNumLv2 the next table
    ''' number and mNumLv3 the next figure number. Figure and table numbers start at 1.
    ''' </summary>
    Private mNumLv1 As Integer
    Private mNumLv2 As Integer
    Private mNumLv3 As Integer
    Public Sub New(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByVal P1 As Part1, ByVal Msg As FormSet.ShowMsg)
        WordDoc = Doc
        WordText = Doc.Paragraphs
        Part1Text = P1
        Size = P1.Size
        ShowMsg = Msg
        '编号
        mNumLv1 = 0
        mNumLv2 = 1
        mNumLv3 = 1
    End Sub

    Public Sub AddWord(ByVal StyleA As Microsoft.Office.Interop.Word.Style)
        Dim i As Integer
        Dim pic As String
        Dim txt As String
        '计算书第一部分——计算依据
        '1.设计依据
        WordMethod.InsertTitle(WordDoc, Part1Text.Title(mNumLv1), Part1Text.PageTitleFont, Part1Text.PageTitleSize, True)
        '1.1有关的设计资料
        mNumLv1 += 1
        WordMethod.InsertTitle(WordDoc, Part1Text.Title(mNumLv1), Part1Text.PageTitleFont, Part1Text.PageTextSize + 1, False)
        WordMethod.InsertText(WordDoc, Part1Text.TextA, Part1Text.PageTextFont, Part1Text.PageTextSize, False, False)
        '1.2有关的标准及规范
        mNumLv1 += 1
        WordMethod.InsertTitle(WordDoc, Part1Text.Title(mNumLv1), Part1Text.PageTitleFont, Part1Text.PageTextSize + 1, False)
        ' The index is advanced before the list, so the references heading that follows reads
        ' index 3.
        mNumLv1 += 1
        '内容datafile.eto'
        For i = 0 To Part1Text.NumB - 1
            WordDoc.Content.InsertAfter("" & (i + 1) & ". " & Part1Text.TextB1(i) & ":   " & Part1Text.TextB2(i) & "    " & vbCrLf)
            ' Formats the second-to-last paragraph. The appended line ends in a line break that
            ' leaves an empty paragraph at the end, so the line just written sits at Count - 1.
            With WordText(WordText.Count - 1)
                .Range.Font.Name = Part1Text.PageTextFont
                .Range.Font.Size = Part1Text.PageTextSize
                .Alignment = Microsoft.Office.Interop.Word.WdParagraphAlignment.wdAlignParagraphLeft
                .Range.Bold = False
            End With
        Next
        '主要设计参考文献
        WordMethod.InsertTitle(WordDoc, Part1Text.Title(mNumLv1), Part1Text.PageTitleFont, Part1Text.PageTextSize + 1, False)
        mNumLv1 += 1
        '内容datafile.eto'
        Dim NumEto As Integer = 0
        ' The reference count comes from TextC1's own length and is 0 when TextC1 is Nothing.
        ' TextC2 must be at least as long as TextC1.
        If Not Part1Text.TextC1 Is Nothing AndAlso Part1Text.TextC1.Length > 0 Then
            NumEto = Part1Text.TextC1.Length
        End If
        For i = 0 To NumEto - 1
            WordDoc.Content.InsertAfter("" & (i + 1) & ". " & Part1Text.TextC1(i) & ": " & Part1Text.TextC2(i) & vbCrLf)
            With WordText(WordText.Count - 1)
                .Range.Font.Name = Part1Text.PageTextFont
                .Range.Font.Size = Part1Text.PageTextSize
                .Alignment = Microsoft.Office.Interop.Word.WdParagraphAlignment.wdAlignParagraphLeft
                .Range.Bold = False
            End With
        Next
        '2.截面选择
        WordMethod.InsertTitle(WordDoc, Part1Text.Title(mNumLv1), Part1Text.PageTitleFont, Part1Text.PageTextSize + 1, False)
        mNumLv1 += 1
        '内容
        WordMethod.InsertText(WordDoc, Part1Text.TextD, Part1Text.PageTextFont, Part1Text.PageTextSize, False, False)
        WordDoc.Content.InsertAfter("如图所示。" & vbCrLf)
        '图
        If Part1Text.InsertElePic And System.IO.File.Exists(ElementPicFile) Then
            pic = "图" & mNumLv3 & ElementDivision
            txt = ElementPicFile
            WordMethod.InsertPicture(WordDoc, ShowMsg, pic, txt, Part1Text.PageTextFont, Part1Text.PageTextSize)
            mNumLv3 += 1
        End If
        '3.截面划分
        WordMethod.InsertTitle(WordDoc, Part1Text.Title(mNumLv1), Part1Text.PageTitleFont, Part1Text.PageTextSize + 1, False)
        mNumLv1 += 1
        '内容
        WordMethod.InsertText(WordDoc, Part1Text.TextD1, Part1Text.PageTextFont, Part1Text.PageTextSize, False, False)
        WordDoc.Content.InsertAfter("如图所示。" & vbCrLf)
        '图
        If Part1Text.InsertStagePic And System.IO.File.Exists(StagesPicFile) Then
            pic = "图" & mNumLv3 & StagesDivision
            txt = StagesPicFile
            WordMethod.InsertPicture(WordDoc, ShowMsg, pic, txt, Part1Text.PageTextFont, Part1Text.PageTextSize)
            mNumLv3 += 1
        End If
        ' The section properties heading, its text and its table are written only when EleSecID is
        ' set.
        If Not Part1Text.EleSecID Is Nothing Then
            '4.截面特性(可选)
            WordMethod.InsertTitle(WordDoc, Part1Text.Title(mNumLv1), Part1Text.PageTitleFont, Part1Text.PageTextSize + 1, False)
            WordMethod.InsertText(WordDoc, Part1Text.TextEleSecText, Part1Text.PageTextFont, Part1Text.PageTextSize, False, False)
            WordDoc.Content.InsertAfter("如表所示。" & vbCrLf)
            '表
            InsertMemberTable(StyleA)
        End If
        WordDoc.Content.InsertAfter(vbCrLf)
    End Sub

    Private Sub InsertMemberTable(ByVal StyleA As Microsoft.Office.Interop.Word.Style)
        If Part1Text.EleSecID Is Nothing Then Exit Sub
        ' Input loads the force data first, because its StageCount sizes the stage-by-stage
        ' section read that supplies the table rows.
        Dim ForceF As New ElementForce.DataMain(Part1Text.Size)
        ForceF.Input()
        Dim EleF As New ForceIO.StageEleSectionIO(Part1Text.Size, ForceF.StageCount)
        Dim EleD As List(Of String)() = EleF.Input
        Dim Cap As String = "表" & mNumLv2 & ElementSize
        ' Nine column widths, one for each of the nine header texts below; the two arrays must
        ' stay the same length.
        Dim SaveW As Integer() = {30, 30, 45, 42, 42, 60, 60, 60, 46}
        Dim HeadText As String() = {"构件号", "截面号", "高" & DataIO.Zh_Unit.Millimeter, "宽" & DataIO.Zh_Unit.Millimeter,
            "A" & Zh_Char.Multiplication & DataIO.Zh_Unit.MillimeterPow_2 & Zh_Char.Division & DataIO.Zh_Unit.Meter & Zh_Char.Power & DataIO.Zh_Unit.Meter_4,
            "EI" & Zh_Char.Multiplication & DataIO.Zh_Unit.NewtonDivision & DataIO.Zh_Unit.MillimeterPow_2, "EA", "G", "容许应力[N]"}
        WordMethod.InserTable(WordDoc, ShowMsg, EleD, Part1Text.EleSecID, Cap, SaveW, HeadText, StyleA, Part1Text.PageTextFont, Part1Text.PageTextSize, False)
        ' Advanced after the table is placed, so a later table would get the next number.
        mNumLv2 += 1

        ForceF = Nothing
        EleF = Nothing
        EleD = Nothing
        SaveW = Nothing
        HeadText = Nothing
    End Sub

    Public ReadOnly Property PicPath As String
        Get
            ' Pictures come from the beam's force book folder, which is built from the size's
            ' user, directory, beam and railway. The trailing backslash lets file names be
            ' appended directly.
            Return DataIO.BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\"
        End Get
    End Property
    Public ReadOnly Property ElementPicFile As String
        Get
            Return PicPath & "Element.jpg"
        End Get
    End Property
    Public ReadOnly Property StagesPicFile As String
        Get
            Return PicPath & "Stage.jpg"
        End Get
    End Property
End Class
