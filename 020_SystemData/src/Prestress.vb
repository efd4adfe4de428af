Imports System.IO

''' <summary>
''' This class holds the settings of one prestressing tendon type, with one file per index, and
''' derives area, weight, duct diameter and anchorage text from the class name and strand count.
''' </summary>
Public Class Prestress
    Public SerialID As MaterialSerial
    Public Sub New(UserID As String, Index As String)
        Me._UserID_ = UserID
        Me._Index_ = Index
    End Sub
    Dim _UserID_ As String
    Dim _Index_ As String
    ''' <summary>
    ''' The path joins the folder Main.DataPath gives for the user, a Prestresstypes subfolder, and
    ''' the index with a .Prestress extension.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            Return Main.DataPath(_UserID_) & "Data\Prestresstypes\" & _Index_ & ".Prestress"
        End Get
    End Property
    ''' <summary>
    ''' This is the number of strands; every derived value scales with it or is chosen by it.
    ''' </summary>
    Public Count As Short
    Public UltimateKc As Double  '极限支座变位
    Public U As Double
    Public kx As Double '根据经验，箱梁锚下应力损失
    Public MatID As String
    Public fpk As Double
    Public fcon As Double
    Public fpd_fp As Double
    Public fpd_fp_ As Double
    Public Ep As Double
    Public AnchorDL As Double

    Public Fai As Double
    Public Ksai As Double

    Public LowLoss As Boolean '是否低应力松弛
    Public OutPreStress As Boolean '是否预应力在体外
    Public HoleMaterial As String '管道是金属还是塑料


    ''' <summary>
    ''' The weight is recomputed on each read from Classify and Count, and it is zero for an
    ''' unrecognised class.
    ''' </summary>
    Public ReadOnly Property PerWeight As Double
        Get

            PerWeight = GetPerWeight()

        End Get
    End Property


    Public ReadOnly Property Area As Double
        Get

            Area = GetArea()

        End Get
    End Property

    ''' <summary>
    ''' The value must match one of the exact class names tested in GetArea, GetPerWeight,
    ''' GetPipeDiameter and GetAnchor; any other text yields zero or unset results.
    ''' </summary>
    Public Property Classify As String
    ''' <summary>
    ''' The method returns without change when the path is empty or the file is absent, which leaves
    ''' every field at its current value.
    ''' </summary>
    Public Sub Input()
        If (FileName Is Nothing) Then Exit Sub
        If FileName = "" Then Exit Sub

        If Not File.Exists(FileName) Then Exit Sub
        On Error Resume Next
        FileOpen(3, FileName, OpenMode.Binary)
        Seek(3, 1)
        ' Fields are read in exactly the order Write stores them, with HoleMaterial between Ep and
        ' AnchorDL; reordering either side shifts every later field.
        FileGetObject(3, Classify)
        FileGetObject(3, SerialID)
        FileGetObject(3, Count)
        FileGetObject(3, UltimateKc)
        FileGetObject(3, U)
        FileGetObject(3, kx)
        FileGetObject(3, MatID)
        FileGetObject(3, fpk)
        FileGetObject(3, fcon)
        FileGetObject(3, fpd_fp)
        FileGetObject(3, fpd_fp_)
        FileGetObject(3, Ep)
        FileGetObject(3, HoleMaterial)
        FileGetObject(3, AnchorDL)

        FileGetObject(3, Fai)
        FileGetObject(3, Ksai)

        FileGetObject(3, LowLoss)
        FileGetObject(3, OutPreStress)

        FileClose(3)
        ' A Fai below 0.8, including zero when the file holds none, is taken as 1.0.
        If Fai < 0.8 Then Fai = 1.0

    End Sub

    Public Sub Write()
        ' MatID is overwritten with the index, so the stored ID matches the file name.
        MatID = _Index_
        FileOpen(4, FileName, OpenMode.Binary)
        Try
        FilePutObject(4, Classify)
        FilePutObject(4, SerialID)
        FilePutObject(4, Count)
        FilePutObject(4, UltimateKc)
        FilePutObject(4, U)
        FilePutObject(4, kx)
        FilePutObject(4, MatID)
        FilePutObject(4, fpk)
        FilePutObject(4, fcon)
        FilePutObject(4, fpd_fp)
        FilePutObject(4, fpd_fp_)
        FilePutObject(4, Ep)
        FilePutObject(4, HoleMaterial)

        FilePutObject(4, AnchorDL)

        FilePutObject(4, Fai)
        FilePutObject(4, Ksai)

        FilePutObject(4, LowLoss)
        FilePutObject(4, OutPreStress)

        Finally
            FileClose(4)
        End Try

    End Sub
    ''' <summary>
    ''' The area is the per-strand area times Count, rounded to one decimal through FormatNumber;
    ''' OVM15 with 5 strands gives 101.654 × 5 = 508.27, returned as 508.3.
    ''' </summary>
    Private Function GetArea() As Double

        If Classify = "PVA扁索" Then
            GetArea = 137.445 * Count
        End If
        If Classify = "OVM15型夹片锚系统" Then
            GetArea = 101.654 * Count
        End If
        If Classify = "BM15型夹片锚系统" Then
            GetArea = 97.965 * Count
        End If

        GetArea = FormatNumber(GetArea, 1)
    End Function

    ''' <summary>
    ''' PVA uses a flat 1.1 per strand, while the two clip-anchor classes multiply their strand area
    ''' by 0.00785; OVM15 with 5 strands gives 508.27 × 0.00785 ≈ 3.990 after rounding to three
    ''' decimals.
    ''' </summary>
    Private Function GetPerWeight() As Double

        If Classify = "PVA扁索" Then
            GetPerWeight = 1.1 * Count
        End If
        If Classify = "OVM15型夹片锚系统" Then
            GetPerWeight = 101.654 * Count * 0.00785
        End If
        If Classify = "BM15型夹片锚系统" Then
            GetPerWeight = 97.965 * Count * 0.00785
        End If

        GetPerWeight = FormatNumber(GetPerWeight, 3)
    End Function

    ''' <summary>
    ''' Only the OVM15 class has a diameter table, and a single strand, counts outside 1 to 55, and
    ''' other classes all return 0. For example, 12 strands fall in the 10 to 17 band and give 90.
    ''' </summary>
    Private Function GetPipeDiameter() As Double

        If Classify = "OVM15型夹片锚系统" Then
            Select Case Count
                Case 1
                    Return 0
                Case 2, 3
                    Return 50
                Case 4, 5
                    Return 55
                Case 6, 7
                    Return 70
                Case 8, 9
                    Return 80
                Case 10, 11, 12, 13, 14, 15, 16, 17
                    Return 90
                Case 18, 19
                    Return 100
                Case 20, 21, 22, 23, 24, 25, 26, 27
                    Return 120
                Case 28, 29, 30, 31
                    Return 130
                Case 32, 33, 34, 35, 36, 37
                    Return 140
                Case 38, 39, 40, 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55
                    Return 160
                Case Else
                    '没有
            End Select
        End If


    End Function
    Function GetAnchor() As String()

        ' The array starts as six unset entries and is returned unchanged for an unknown class;
        ' each known class replaces it with six text fragments, and the BM15 list pads its last
        ' slot with an empty string.
        GetAnchor = New String(5) {}

        If Classify = "OVM15型夹片锚系统" Then
            GetAnchor = New String() {"钢板", "混凝土", "钢板", "钢筋", "混凝土", "钢筋"}
        ElseIf Classify = "BM15型夹片锚系统" Then

            GetAnchor = New String() {"钢筋混", "凝土梁", "腹板高度中", "曲线孔道", "塑料管道", ""}
        ElseIf (Classify = "PVA扁索") Then
            GetAnchor = New String() {"箱型梁内锚固", "无横隔梁混", "凝土梁端处", "钢板弹簧锚", "固系统（国", "产）"}
        End If
    End Function
    Public ReadOnly Property PipeDiameter As Double
        Get
            Return GetPipeDiameter()
        End Get
    End Property
End Class
