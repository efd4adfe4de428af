Imports DataIO
Imports ElementForce
Imports Maths

''' <summary>
''' Holds the report options for one beam and turns them into the section headings of the
''' report's load-case part (Title3) and its load-combination checks part (Title4); GetData
''' rebuilds both heading lists from the options and the files on disk, while Input and Write
''' load and save the options.
''' </summary>
Public Class Part3
    Public PageTitleFont As String
    Public PageTitleSize As Integer
    Public PageTextFont As String
    Public PageTextSize As Integer
    ''' <summary>
    ''' Headings for the load-case part; GetData gives it 101 slots, resizes it per load file as
    ''' needed, then trims it to the count used, or sets it to Nothing when no heading was added.
    ''' </summary>
    Public Title3() As String
    ''' <summary>
    ''' Sized and trimmed together with Title3 so that both arrays keep the same length; GetData
    ''' never writes its values.
    ''' </summary>
    Public TitlePage3() As Integer
    ''' <summary>
    ''' Headings for the combination-checks part; like Title3, it is trimmed to its used length,
    ''' or set to Nothing when no heading was added.
    ''' </summary>
    Public Title4() As String
    Public TitlePage4() As Integer
    ''' <summary>
    ''' Number of combinations in GroupID; it stays 0 when GroupID is Nothing.
    ''' </summary>
    Public GroupNum As Integer
    ''' <summary>
    ''' Input reads this option from the saved file and Write saves it; GetData converts it into
    ''' GroupID.
    ''' </summary>
    Public GroupSTR As String
    Public OutUnitLoad As Boolean
    Public OutLiveLoad As Boolean
    Public OutSuportR As Boolean


    Public PreStressSTR As String
    Public ForceSTR As String
    Public StrengthSTR As String
    Public StressSTR As String
    Public CrackSTR As String
    Public DisSTR As String
    Public DwgForce As Boolean  '绘制内力
    Public DwgStrength As Boolean '绘制强度计算
    Public DwgStress As Boolean  '绘制应力
    Public DwgDis As Boolean   '绘制挠度
    Public DwgCrack As Boolean '绘制裂纹
    Public PreLossI As Boolean '预应力损失
    Public PreLossA As Boolean '预应力自动计算
    Public PreValid As Boolean '预应力有效值
    Public PreExtend As Boolean '预应力伸长量

    ''' <summary>
    ''' The ID arrays are rebuilt by GetData from the matching option strings; a Nothing array
    ''' switches off the headings that depend on it.
    ''' </summary>
    Public GroupID() As Integer
    Public PreStressID() As Integer
    Public ForceID() As Integer
    Public StrengthID() As Integer
    Public StressID() As Integer
    Public CrackID() As Integer
    Public DisID() As Integer
    Public SupportID() As Integer

    ''' <summary>
    ''' Supplies the user, folder, beam and railway keys that locate every file this class reads
    ''' or lists.
    ''' </summary>
    Public Size As BeamSize
    Sub New(ByVal Size As BeamSize)
        Me.Size = Size
    End Sub
    ''' <summary>
    ''' The trial account (Http.HttpTool.testuser), signed in or owning the beam, may not load,
    ''' save or build these report options.
    ''' </summary>
    Private Function IsTrial() As Boolean
        Return Http.HttpTool.keyname = Http.HttpTool.testuser OrElse Size.UserID = Http.HttpTool.testuser
    End Function
    ReadOnly Property FileName() As String
        Get
            ' The fixed file name is appended directly to the folder that GetForceBookPath
            ' returns for this beam, so every beam has its own options file.
            Return GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & ("Part3.Dat")
        End Get
    End Property
    ReadOnly Property TitleFileName3() As String
        Get
            Return GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & ("Title3.Dat")
        End Get
    End Property

    ReadOnly Property TitleFileName4() As String
        Get
            Return GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & ("Title4.Dat")
        End Get
    End Property

    ''' <summary>
    ''' Must run after Input, because it reads the option strings and flags that Input loads;
    ''' mData supplies the combination count and EleData the element and node counts.
    ''' </summary>
    Sub GetData(ByVal mData As DataMain, ByVal EleData As DataElement)
        If IsTrial() Then Exit Sub

        ' Each option string is passed to Part1.GetStringID together with the highest count it
        ' may refer to: combinations for GroupSTR, elements for ForceSTR and StressSTR, and
        ' nodes for DisSTR.
        GroupID = Part1.GetStringID(GroupSTR, mData.GroupCount)

        ForceID = Part1.GetStringID(ForceSTR, EleData.EleNum)
        StressID = Part1.GetStringID(StressSTR, EleData.EleNum)
        StrengthID = Part1.GetStringID(StrengthSTR, EleData.EleNum)

        DisID = Part1.GetStringID(DisSTR, EleData.Nodes.NodePt.Count)

        ' Support IDs always come from the fixed string "1-" over all nodes, and not from a
        ' stored option.
        SupportID = Part1.GetStringID("1-", EleData.Nodes.NodePt.Count)

        Dim Files() As String

        ' Prestress drawings are counted in the subfolder "Part3\1"; their number is the upper
        ' count used to parse PreStressSTR.
        Dim p As String = GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & ("Part3\" & 1)
        '绘制预应力索
        Files = GetFiles(p, "*.Dwg")
        ' When GetFiles returns Nothing, PreStressID is cleared, and the combination part then
        ' leaves out every prestress heading.
        If Not Files Is Nothing Then
            PreStressID = Part1.GetStringID(PreStressSTR, UBound(Files) + 1)
        Else
            PreStressID = Nothing
        End If

        '统计组数
        GroupNum = 0

        Dim i, j As Integer
        Dim k, m As Integer

        ' Load-case files are listed in the "Part3\" folder itself, one group heading per
        ' file.
        p = GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & ("Part3\")
        ReDim Title3(100)
        ReDim TitlePage3(100)

        '荷载信息
        If OutUnitLoad And OutLiveLoad Then
            ' The overall load-information heading is added only when both unit loads and live
            ' loads are reported.
            Title3(i) = ("控制荷载信息：")
            i = i + 1
        End If

        Files = GetFiles(p, "荷载*.*")
        j = 0
        ' Each load file adds a group heading followed by up to three numbered sub-items. For
        ' example, with two files, DwgForce on and OutSuportR on, the list is group 1, item 1
        ' internal forces, item 2 support reactions, and then the same three lines for group
        ' 2.
        If OutUnitLoad And Not Files Is Nothing Then
            For k = 0 To UBound(Files)
                ReDim Preserve Title3(i + 3)
                ReDim Preserve TitlePage3(i + 3)
                Title3(i) = ("组号" & k + 1 & "：" & Files(k))
                i = i + 1
                m = 1
                If DwgForce And Not ForceID Is Nothing Then
                    '绘制内力
                    Title3(i) = ("组号" & k + 1 & "序号" & m & "：" & Files(k) & "-单元内力图")
                    i = i + 1
                    m = m + 1
                End If
                If DwgDis And Not DisID Is Nothing Then
                    '绘制挠度图
                    Title3(i) = ("组号" & k + 1 & "序号" & m & "：" & Files(k) & "-节点挠度图")
                    i = i + 1
                    m = m + 1
                End If
                If OutSuportR Then
                    Title3(i) = ("组号" & k + 1 & "序号" & m & "：" & Files(k) & "-节点支反力")
                    i = i + 1
                    m = m + 1
                End If
            Next
            ' j holds the number of unit-load groups, so vehicle-load groups continue the
            ' numbering. It stays 0 when unit loads are off or no file was found, and vehicle
            ' groups then start at 1.
            j = UBound(Files) + 1
        End If

        ' The vehicle-load files are also listed from the "Part3\" folder. Their sub-items
        ' follow the same rules as the unit-load files above.
        Files = GetFiles(p, "车辆荷载*.*")
        '车辆荷载
        If OutLiveLoad And Not Files Is Nothing Then
            For k = 0 To UBound(Files)
                ReDim Preserve Title3(i + 3)
                ReDim Preserve TitlePage3(i + 3)
                Title3(i) = ("组号" & j + k + 1 & "：" & Files(k))
                i = i + 1
                m = 1
                If DwgForce And Not ForceID Is Nothing Then
                    '绘制内力
                    Title3(i) = ("组号" & j + k + 1 & "序号" & m & "：" & Files(k) & "-单元内力图")
                    i = i + 1
                    m = m + 1
                End If
                If DwgDis And Not DisID Is Nothing Then
                    '绘制挠度图
                    Title3(i) = ("组号" & j + k + 1 & "序号" & m & "：" & Files(k) & "-节点挠度图")
                    i = i + 1
                    m = m + 1
                End If
                If OutSuportR Then
                    Title3(i) = ("组号" & j + k + 1 & "序号" & m & "：" & Files(k) & "-节点支反力")
                    i = i + 1
                    m = m + 1
                End If
            Next
        End If

        ' i counts the headings actually written, so the array is trimmed to indices 0 through
        ' i-1.
        If i > 0 Then
            ReDim Preserve Title3(i - 1)
            ReDim Preserve TitlePage3(i - 1)
        Else
            Title3 = Nothing
            TitlePage3 = Nothing
        End If


        ' i is reset because the same counter is reused for the Title4 headings.
        i = 0
        m = 0
        Dim Ch1, Ch2 As String
        '组合验算
        If Not GroupID Is Nothing Then
            Ch1 = "二"
            Ch2 = "(一)"
            ' The part number depends on whether a load-case part exists: it becomes part two
            ' after that part, or part one when Title3 is Nothing.
            If Title3 Is Nothing Then
                Ch1 = "一"
                Ch2 = "(一)"
            End If

            ReDim Title4(100)
            ReDim TitlePage4(100)


            Title4(i) = "第" & Ch1 & "部分  组合验算"
            i = i + 1
            ' GroupNum is taken from GroupID, so entry j of the loop uses combination number
            ' GroupID(j-1). For example, when GroupID is {3,5}, the headings "(一)1" and "(一)2"
            ' refer to combinations 3 and 5.
            GroupNum = UBound(GroupID) + 1
            For j = 1 To GroupNum
                ReDim Preserve Title4(i + 6)
                ReDim Preserve TitlePage4(i + 6)
                Title4(i) = Ch2 & j & "：第" & GroupID(j - 1) & "组内力"
                i = i + 1
                ' k numbers the check items within one combination and restarts at 1 for each
                ' combination.
                k = 1
                ' The strength check always adds two items: the strength calculation and the
                ' web principal-stress calculation.
                If Not StrengthID Is Nothing Or DwgStrength Then '强度计算
                    Title4(i) = Ch2 & j & "第" & k & "项：第" & GroupID(j - 1) & "组强度计算"
                    i = i + 1
                    k = k + 1
                    Title4(i) = Ch2 & j & "第" & k & "项：第" & GroupID(j - 1) & "组主梁腹板主应力计算"
                    i = i + 1
                    k = k + 1
                End If
                '应力计算
                If Not StressID Is Nothing Or DwgStress Then
                    Title4(i) = Ch2 & j & "第" & k & "项：第" & GroupID(j - 1) & "组应力计算"
                    i = i + 1
                    k = k + 1
                End If
                '变形（挠度）计算
                If Not DisID Is Nothing Or DwgDis Then
                    Title4(i) = Ch2 & j & "第" & k & "项：第" & GroupID(j - 1) & "组挠度计算"
                    i = i + 1
                    k = k + 1
                End If
                '预应力筋计算
                If Not PreStressID Is Nothing Then
                    Title4(i) = Ch2 & j & "第" & k & "项：第" & GroupID(j - 1) & "组预应力计算"
                    i = i + 1
                    k = k + 1
                End If
                '支反力
                If OutSuportR Then
                    Title4(i) = Ch2 & j & "第" & k & "项：第" & GroupID(j - 1) & "组支反力"
                    i = i + 1
                    k = k + 1
                End If
            Next
        End If

        ' The same trimming as for Title3 is done here. When GroupID is Nothing, i is still 0,
        ' so Title4 and TitlePage4 become Nothing.
        If i > 0 Then
            ReDim Preserve Title4(i - 1)
            ReDim Preserve TitlePage4(i - 1)
        Else
            Title4 = Nothing
            TitlePage4 = Nothing
        End If
    End Sub


    Sub Input()
        If IsTrial() Then Exit Sub

        ' Any failing read is passed over, so the remaining reads and FileClose still run. A
        ' field whose read fails keeps the value it had before.
        On Error Resume Next
        If IO.File.Exists(FileName) Then
            FileOpen(2, FileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
            ' Reading starts at the first byte, and the fields are read in exactly the order
            ' that Write stores them. If the two sequences differ, every later field is read
            ' as the wrong value.
            Seek(2, 1)
            FileGetObject(2, OutUnitLoad)
            FileGetObject(2, OutLiveLoad)
            FileGetObject(2, OutSuportR)
            FileGetObject(2, GroupSTR)
            FileGetObject(2, ForceSTR)
            FileGetObject(2, StressSTR)
            FileGetObject(2, DisSTR)
            FileGetObject(2, StrengthSTR)
            FileGetObject(2, CrackSTR)
            FileGetObject(2, DwgForce)
            FileGetObject(2, DwgStress)
            FileGetObject(2, DwgDis)
            FileGetObject(2, DwgStrength)
            FileGetObject(2, DwgCrack)
            FileGetObject(2, PreStressSTR)
            FileGetObject(2, PreLossI)
            FileGetObject(2, PreLossA)
            FileGetObject(2, PreValid)
            FileGetObject(2, PreExtend)
            FileClose(2)
        End If
    End Sub

    Sub Write()
        If IsTrial() Then
            Exit Sub
        End If
        ' The file is opened in binary mode and written from the first byte onward. The field
        ' order below must stay identical to the order in Input.
        FileOpen(3, FileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        Seek(3, 1)
        FilePutObject(3, OutUnitLoad)
        FilePutObject(3, OutLiveLoad)
        FilePutObject(3, OutSuportR)
        FilePutObject(3, GroupSTR)
        FilePutObject(3, ForceSTR)
        FilePutObject(3, StressSTR)
        FilePutObject(3, DisSTR)
        FilePutObject(3, StrengthSTR)
        FilePutObject(3, CrackSTR)
        FilePutObject(3, DwgForce)
        FilePutObject(3, DwgStress)
        FilePutObject(3, DwgDis)
        FilePutObject(3, DwgStrength)
        FilePutObject(3, DwgCrack)
        FilePutObject(3, PreStressSTR)
        FilePutObject(3, PreLossI)
        FilePutObject(3, PreLossA)
        FilePutObject(3, PreValid)
        FilePutObject(3, PreExtend)
        FileClose(3)
    End Sub
End Class
