Imports System.IO.File
Imports DataIO, VSDrawing, ElementForce

''' <summary>
''' Holds the settings of the per-stage member-force section. Input loads the selection strings and
''' flags, and GetData must follow it to turn them into ID lists and titles.
''' </summary>
Public Class Part2

    Public StageNum As Integer
    Public PageTitleFont As String
    Public PageTitleSize As Integer

    Public PageTextFont As String
    Public PageTextSize As Integer


    Public Title() As String                 '目录
    Public TitlePage() As Integer            '目录页面集
    Public StageText As String

    ''' <summary>
    ''' These four strings are number lists parsed by Part1.GetStringID.
    ''' </summary>
    Public StageSTR As String                 '施工阶段叙述字符串
    Public ForceSTR As String                 '内力字符串
    Public StressSTR As String               '应力字符串
    Public DisSTR As String                   '变形字符串
    Public OutSuportR As Boolean              '支承反力是否输出
    Public DwgForce As Boolean                '是否插入弯矩图
    Public DwgStress As Boolean               '是否插入应力图
    Public DwgDis As Boolean        '是否插入变位图

    ''' <summary>
    ''' Each ID array is Nothing when its text yields no number within its bound.
    ''' </summary>
    Public StageID() As Integer               '施工阶段编号
    Public ForceID() As Integer               '内力编号
    Public StressID() As Integer              '应力分享编号
    Public SupportID() As Integer              '支反力编号
    Public DisID() As Integer       '变位编号

    Public Size As BeamSize
    Public Sub New(ByVal Size As BeamSize)
        MyBase.New()
        Me.Size = Size
    End Sub

    Public ReadOnly Property FileName As String
        Get
            Return BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\ForcePart2.DAT"
        End Get
    End Property

    Public ReadOnly Property TitleFileName As String
        Get
            Return BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\ForceForm_Title2.mdb"
        End Get
    End Property

    Public Sub GetData(ByVal mData As DataMain, ByVal EleData As DataElement)


        If FormSet.Part2 = False Then Exit Sub

        ' Stages are bounded by StageCount, forces and stresses by EleNum, and displacements by
        ' the node count.
        StageID = Part1.GetStringID(Me.StageSTR, mData.StageCount)
        ForceID = Part1.GetStringID(Me.ForceSTR, EleData.EleNum)
        StressID = Part1.GetStringID(Me.StressSTR, EleData.EleNum)
        DisID = Part1.GetStringID(Me.DisSTR, EleData.Nodes.NodePt.Count)
        ' The fixed text "1" passes the leading-digit gate, so SupportID does not depend on any
        ' saved string.
        SupportID = Part1.GetStringID("1", EleData.Nodes.NodePt.Count)

        Dim I As Integer, j As Integer, X As Integer, n As Integer

        StageNum = 0
        I = 0
        If Me.StageID Is Nothing = False Then
            StageNum = UBound(StageID) + 1
            ReDim Title(1000)
            ReDim TitlePage(1000)

            Title(I) = "梁の設計用部材力" '    
            I = I + 1

            ' Within each stage j numbers the sub-tables, so the middle number stays consecutive
            ' whichever figures are skipped, and the last number is always 1.
            For n = 1 To StageNum
                j = 1

                Title(I) = String.Format("表 5. {0}  施工断面の断面力等", StageID(n - 1))
                I = I + 1
                ' A figure title appears when its ID list is non-empty or its draw flag is set.
                If Me.ForceID Is Nothing = False OrElse Me.DwgForce = True Then
                    Title(I) = String.Format("表 5. {0}.{1}.{2}  断面力の図", StageID(n - 1), j, "1")
                    I = I + 1
                    j = j + 1
                End If
                If Me.DisID Is Nothing = False OrElse Me.DwgDis = True Then
                    Title(I) = String.Format("表 5. {0}.{1}.{2}  変位の図", StageID(n - 1), j, "1")
                    I = I + 1
                    j = j + 1
                End If
                If Me.StressID Is Nothing = False OrElse Me.DwgStress = True Then
                    Title(I) = String.Format("表 5. {0}.{1}.{2}  応力度の図", StageID(n - 1), j, "1")
                    I = I + 1
                    j = j + 1
                End If

                ' The support-reaction table depends only on OutSuportR, not on SupportID.
                If Me.OutSuportR = True Then
                    Title(I) = String.Format("表 5. {0}.{1}.{2}  支点反力", StageID(n - 1), j, "1")
                    I = I + 1
                    j = j + 1
                End If
            Next
        End If


        If I > 0 Then
            ReDim Preserve Title(I - 1)
            WordMethod.WriteTitle(Title, TitleFileName)
        End If


    End Sub

    Public Sub Input()
        If FormSet.Part2 = False Then Exit Sub
        ' Read errors are skipped, leaving any unread fields at their current values.
        On Error Resume Next
        If IO.File.Exists(FileName) = True Then

            ' Fields are read in the same order Write stores them, with StageText last in both.
            FileOpen(2, FileName, OpenMode.Binary)
            Seek(2, 1)
            FileGetObject(2, StageSTR)
            FileGetObject(2, ForceSTR)
            FileGetObject(2, StressSTR)
            FileGetObject(2, DisSTR)
            FileGetObject(2, OutSuportR)
            FileGetObject(2, DwgForce)
            FileGetObject(2, DwgStress)
            FileGetObject(2, DwgDis)
            FileGetObject(2, StageText)
            FileClose(2)
        End If
    End Sub

    Public Sub Write()
        If FormSet.Part2 = False Then Exit Sub
        ' Writing starts at byte 1 in the order Input reads the fields back.
        FileOpen(3, FileName, OpenMode.Binary)
        Seek(3, 1)
        FilePutObject(3, StageSTR)
        FilePutObject(3, ForceSTR)
        FilePutObject(3, StressSTR)
        FilePutObject(3, DisSTR)
        FilePutObject(3, OutSuportR)
        FilePutObject(3, DwgForce)
        FilePutObject(3, DwgStress)
        FilePutObject(3, DwgDis)
        FilePutObject(3, StageText)
        FileClose(3)
    End Sub

End Class
