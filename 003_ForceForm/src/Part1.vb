Imports DataIO, Maths, ElementForce
Imports VSDrawing, ForceIO, FormSet, System.IO, System.IO.File, Shape, Entity


''' <summary>
''' Holds the settings of the temporary-stress section. Title, EleSecID, TextC1 and TextC2 are
''' filled only by Input, so Input must run before they are used.
''' </summary>
Public Class Part1

    Public PageTitleFont As String
    Public PageTitleSize As Integer

    Public PageTextFont As String
    Public PageTextSize As Integer

    Public Title() As String                 '目录
    Public TitlePage() As Integer            '目录页面集

    Public TextA As String                    '文字A，一般叙述
    ''' <summary>
    ''' NumB is the number of TextB1/TextB2 pairs. Write reads NumB entries from each array, so both
    ''' arrays must hold at least NumB items.
    ''' </summary>
    Public NumB As Integer
    Public TextB1() As String                 '文字B1，一般叙述 
    Public TextB2() As String                 '文字B2，一般叙述 

    ''' <summary>
    ''' TextC1 and TextC2 are never saved. OutText rebuilds them from the RailWay flag on every
    ''' Input.
    ''' </summary>
    Public TextC1() As String                 '文字C1 
    Public TextC2() As String                 '文字C2 

    Public InsertElePic As Boolean            '是否插入单元形状
    Public InsertStagePic As Boolean          '是否插入施工阶段形状

    Public TextD As String                    '文字D，杆件条件一般叙述
    Public TextD1 As String                   '文字D1，杆件条件一般叙述

    ''' <summary>
    ''' GetStringID turns this user text into EleSecID, dropping numbers above the element count.
    ''' </summary>
    Public TextEleSecIDStr As String          '单元截面编号字符串
    Public TextEleSecText As String           '单元截面叙述

    Public EleSecID() As Integer              '单元截面编号

    Public Size As BeamSize
    Public Sub New(ByVal Size As BeamSize)
        MyBase.New()
        Me.Size = Size
    End Sub

    Public ReadOnly Property FileName As String
        Get
            ' The folder comes from GetForceBookPath with the user, beam directory, beam ID and
            ' RailWay flag of Size, and TitleFileName uses the same folder.
            Return BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\ForcePart1.DAT"
        End Get
    End Property

    Public ReadOnly Property TitleFileName As String
        Get
            Return BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\ForceForm_Title1.mdb"
        End Get
    End Property

    Private Sub Title_Set()
        If FormSet.Part1 = True Then
            Dim i As Integer
            ' Titles are built in a 1001-slot buffer and trimmed to the used count at the end.
            ReDim Title(1000)
            i = 0
            ' Slot 0 is the section heading, and each later slot uses its own index as the table
            ' number. The entries therefore read 表 4. 1 to 表 4. 6, and 断面照査 becomes 表 4. 7 when
            ' section IDs exist.
            Title(i) = "梁の施工中における仮設応力"
            i = i + 1
            Title(i) = String.Format("表 4. {0}", i)
            i = i + 1
            Title(i) = String.Format("表 4. {0}   仮設材の基本条件", i)
            i = i + 1
            Title(i) = String.Format("表 4. {0}   施工手順図の設定", i)
            i = i + 1
            Title(i) = String.Format("表 4. {0}   死荷重の設定", i)
            i = i + 1
            Title(i) = String.Format("表 4. {0}   活荷重の設定", i)
            i = i + 1
            Title(i) = String.Format("表 4. {0}   衝撃の設定", i)
            i = i + 1
            ' The section-check table is listed only when GetStringID returned at least one
            ' element number.
            If Me.EleSecID Is Nothing = False Then
                Title(i) = String.Format("表 4. {0}   断面照査", i)
                i = i + 1
            End If

            ' i is one past the last filled slot, so 8 titles remain with the check table and 7
            ' without it.
            ReDim Preserve Title(i - 1)
            WordMethod.WriteTitle(Title, Me.TitleFileName)

        End If
    End Sub

    '获取数字集
    Public Shared Function GetStringID(ByVal STR As String, ByVal Num As Integer) As Integer()
        Dim str1 As String, ID() As Integer, i As Integer, Num1 As Integer, Count As Integer
        ' The first character acts as a gate. An empty string or a non-numeric first character
        ' makes CInt fail, and a leading 0 also gives zero, so both return Nothing.
        str1 = Microsoft.VisualBasic.Left$(STR, 1)
        Try
            Num1 = CInt(str1)
        Catch ex As Exception
            Num1 = 0
        End Try

        If Num1 = 0 Then
            Return Nothing
        End If
        Dim NUM2 As Integer()
        ' The loop below keeps the ApartInteger numbers that are not above Num, in their original
        ' order. For example, {3, 8, 12} with Num 10 gives {3, 8}; only the upper bound is tested.
        NUM2 = Maths.Array.ApartInteger(STR, True)

        If NUM2 Is Nothing OrElse NUM2.Length = 0 Then
            Return Nothing
        End If

        ReDim ID(UBound(NUM2))

        For i = 0 To UBound(NUM2)
            If NUM2(i) <= Num Then
                ID(Count) = NUM2(i)
                Count = Count + 1
            End If
        Next

        ' When every number exceeds Num the result is Nothing rather than an empty array, which
        ' matches the callers' Is Nothing checks.
        If Count > 0 Then
            ReDim Preserve ID(Count - 1)
        Else
            ID = Nothing
        End If

        Return ID
    End Function

    Public Sub Input()

        Dim I As Integer, j As Integer
        Dim EleData As DataElement

        If FormSet.Part1 = False Then Exit Sub
        ' Read errors are skipped, so a missing or short file leaves the affected fields at their
        ' current values and the rest of Input still runs.
        On Error Resume Next
        If IO.File.Exists(FileName) = True Then

            ' Fields are read in exactly the order Write stores them. Adding or moving a field
            ' needs the same change in both methods, or saved files load into the wrong fields.
            FileOpen(2, FileName, OpenMode.Binary)
            Seek(2, 1)
            FileGetObject(2, PageTitleFont)
            FileGetObject(2, PageTitleSize)

            FileGetObject(2, PageTextFont)
            FileGetObject(2, PageTextSize)

            FileGetObject(2, TextA)
            FileGetObject(2, NumB)

            ' The B arrays are sized from the NumB just read, and each pair is stored interleaved,
            ' B1 then B2.
            If NumB > 0 Then
                ReDim TextB1(NumB - 1)
                ReDim TextB2(NumB - 1)
                For I = 0 To NumB - 1
                    FileGetObject(2, TextB1(I))
                    FileGetObject(2, TextB2(I))
                Next
            End If
            FileGetObject(2, TextD)
            FileGetObject(2, TextD1)

            FileGetObject(2, TextEleSecIDStr)
            FileGetObject(2, TextEleSecText)

            FileGetObject(2, InsertElePic)
            FileGetObject(2, InsertStagePic)

            FileClose(2)
        End If

        ' After loading, InsertElePic always ends up equal to InsertStagePic.
        Me.InsertElePic = Me.InsertStagePic

        ' Element data is loaded so that the section IDs can be bounded by EleNum, and the titles
        ' then depend on the resulting EleSecID.
        EleData = New DataElement(Size)

        EleData.Input()
        EleSecID = GetStringID(TextEleSecIDStr, EleData.EleNum)
        Title_Set()
        OutText(Me.Size, TextC1, TextC2)

    End Sub

    Public Sub Write()
        Dim I As Integer, j As Integer
        If FormSet.Part1 = False Then Exit Sub
        ' Writing starts at byte 1, so the layout matches what Input reads back.
        FileOpen(3, FileName, OpenMode.Binary)
        Seek(3, 1)
        FilePutObject(3, PageTitleFont)
        FilePutObject(3, PageTitleSize)

        FilePutObject(3, PageTextFont)
        FilePutObject(3, PageTextSize)

        FilePutObject(3, TextA)
        FilePutObject(3, NumB)

        If NumB > 0 Then
            For I = 0 To NumB - 1
                FilePutObject(3, TextB1(I))
                FilePutObject(3, TextB2(I))
            Next
        End If
        FilePutObject(3, TextD)
        FilePutObject(3, TextD1)
        FilePutObject(3, TextEleSecIDStr)
        FilePutObject(3, TextEleSecText)

        FilePutObject(3, InsertElePic)
        FilePutObject(3, InsertStagePic)
        FileClose(3)

    End Sub

    ''' <summary>
    ''' ARY and A_RY are filled as parallel lines. ARY holds the explanatory text and A_RY the
    ''' equation-number suffix for the same line, empty where there is none. Road girders get 6
    ''' lines and railway girders 8.
    ''' </summary>
    Private Sub OutText(ByVal e As BeamSize, ByRef ARY As String(), ByRef A_RY As String())
        If e.RailWay = False Then
            ReDim ARY(5)
            ReDim A_RY(5)
            ARY(0) = "1) ホゾ孔 （ホゾと連結金物の影響を組み入れた方法）を使う継手と合成桁端部の接合に連結金物を使う継手では、継手のせん断強度 Sst は下記の通り計算する。"
            A_RY(0) = " (6.1.14)　・・・" & vbCr

            ARY(1) = "ここに、　Ssд ： 水平せん断に対するホゾ孔１個の設計せん断強度（kN）" & vbCr
            A_RY(1) = ""

            ARY(2) = "        Ssk ：連結金物の設計せん断強度（kN）" & vbCr
            A_RY(2) = ""

            ARY(3) = "        n ：せん断面数    " & vbCr
            A_RY(3) = "　・・・" & vbCr

            ARY(4) = "2) 剛結した構造で連結金物の設計せん断強度 Ssk は項目 6.2.4 を用いて計算する。この場合、式（6.1.13）の Px のせん断面に対する連結金物の設計せん断強度やホゾの深さ Z の影響は無視する。" & vbCr
            A_RY(4) = ""

            ARY(5) = "3) 施工完成後の次工程に必要とされるせん断強度を満足する方法でも設計してよい。" & vbCr
            A_RY(5) = ""
        Else
            ReDim ARY(7)
            ReDim A_RY(7)
            ARY(0) = "1) 合成桁の工場接合継手は、断面の急変を避けて配置する。" & vbCr
            A_RY(0) = ""
            ARY(1) = "2) 工場現場継手に高力ボルトや連結金物を使う場合、その継手のせん断強度Sstの総和は下記の通り計算する。" & vbCr
            A_RY(1) = " （8.1.9）　  ・・・" & vbCr

            ARY(2) = "ここに、　kst：工場接合継手の種類に応じて添図8・1に示す応力度補正係数" & vbCr
            A_RY(2) = ""

            ARY(3) = "         Ssh：高力ボルト１本の設計せん断強度（kN）" & vbCr
            A_RY(3) = "     （8.1.10）　  ・・・" & vbCr

            ARY(4) = "ここに、　n1：高力ボルトのせん断面数" & vbCr
            A_RY(4) = ""
            ARY(5) = "         n2：1つの設計せん断強度を有する連結金物の数" & vbCr
            A_RY(5) = ""
            ARY(6) = "         Sck：連結金物１本の設計せん断強度（kN）" & vbCr
            A_RY(6) = ""
            ARY(7) = "3) 連結金物をボルト接合の代わりに使用するときや工場仮継手を使用する場合、連続体での効果がないため、継手の設計せん断強度の総和は式（8.1.9）または式（8.1.10）と無関係にしてよい。" & vbCr
            A_RY(7) = ""
        End If
    End Sub

End Class
