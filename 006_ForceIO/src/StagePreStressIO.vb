Imports Maths
Imports DataIO
Imports BeamData
Imports ElementForce

'阶段力指标：预应力损失
Public Class StagePreStressIO
    Inherits StageIO
    '构造函数
    Sub New(ByVal Size As BeamSize, ByVal StageID As String)
        MyBase.New(Size, StageID)
        Me.Suffix = PRESTRESS_SUFFIX                '阶段力数据指标后缀名
    End Sub
    '预应力损失各阶段
    '输入：集合>预应力损失绑定ID，截面位置；预应力损失指标名集合
    Public Sub WritePreStress(ByVal Binds As List(Of PreBind))
        ' When VERSION equals GV_STANDALONG nothing is written, and neither are Nothing binds or
        ' binds without section positions.
        If VERSION = GV_STANDALONG Then Exit Sub
        If Binds Is Nothing Then Exit Sub               '判空

        Dim s, Kei, ki, i As Integer, Value(6) As Double


        Dim Lls() As Double

        '第1阶段，各截面位置
        For Kei = 0 To Binds.Count - 1                  '预应力损失绑定指标ID
        If Not (Binds(Kei) Is Nothing) Then             '判空
        If Not (Binds(Kei).SecXi Is Nothing) Then
        ' Lls refers to the bind's own SecXi array, so the rounding at the position step below is
        ' written back into that bind.
        Lls = Binds(Kei).SecXi                          '全部截面
        s = 0
        If Not (Lls Is Nothing) Then s = UBound(Lls) + 1
        If Not (Lls Is Nothing) Then                    '判空
            ' OutStr is reset for each bind, so each bind's rows go only into its own file.
            Dim OutStr As String = "", Loss As PreBind
            For ki = 0 To UBound(Lls)                   '各截面位置
                For i = 0 To 6                          '预应力5个阶段
                    ' Zeroing first means a missing Loss1..Loss6 curve writes 0 and subtracts
                    ' nothing from the effective prestress.
                    Value(i) = 0                        '初始化为0
                Next
                Loss = Binds(Kei)
                ' Value(0) to Value(5) take the six loss curves read by GetMidY at this position,
                ' and Value(6) holds the remainder.
                If Not (Loss.Loss1 Is Nothing) Then If Not (Loss.Loss1.Loss Is Nothing) Then Value(0) = Loss.Loss1.Loss.GetMidY(Lls(ki))
                If Not (Loss.Loss2 Is Nothing) Then If Not (Loss.Loss2.Loss Is Nothing) Then Value(1) = Loss.Loss2.Loss.GetMidY(Lls(ki))
                If Not (Loss.Loss3 Is Nothing) Then If Not (Loss.Loss3.Loss Is Nothing) Then Value(2) = Loss.Loss3.Loss.GetMidY(Lls(ki))
                If Not (Loss.Loss4 Is Nothing) Then If Not (Loss.Loss4.Loss Is Nothing) Then Value(3) = Loss.Loss4.Loss.GetMidY(Lls(ki))
                If Not (Loss.Loss5 Is Nothing) Then If Not (Loss.Loss5.Loss Is Nothing) Then Value(4) = Loss.Loss5.Loss.GetMidY(Lls(ki))
                If Not (Loss.Loss6 Is Nothing) Then If Not (Loss.Loss6.Loss Is Nothing) Then Value(5) = Loss.Loss6.Loss.GetMidY(Lls(ki))
                ' Effective prestress starts from fcon and each rounded loss is taken off, e.g.
                ' 1395 - (20+30+0+10+15+5) = 1315.
                Value(6) = Loss.Mat.fcon            '有效预应力
                For i = 0 To 5                       '预应力5个阶段
                    ' Rounding to two decimals before subtracting makes the written losses add up
                    ' exactly to fcon minus the written effective value.
                    Value(i) = FormatNumber(Value(i), 2, TriState.True)
                    Value(6) -= Value(i)            '有效预应力=控制张拉-张拉锚固-1次-2-3-4-5
                Next
                Lls(ki) = FormatNumber(Lls(ki), 3, TriState.True)
                Value(6) = FormatNumber(Value(6), 2, TriState.True)
                ' Each row is the position followed by seven values, all separated by Space, and
                ' ends with EnterKey, the layout GetPreStress reads back.
                OutStr &= CStr(Lls(ki)) & Space     '第1阶段截面位置格式化
                For i = 0 To 6                      '第1阶段5个力格式化
                    OutStr &= CStr(Value(i)) & Space
                Next
                OutStr &= EnterKey                  '截面位置换行
            Next
            ' DataID is set before Me.FileName is read, so each bind's ID and ShapeID choose the
            ' file it is written to.
            Me.DataID = Binds(Kei).ID & PRESTRESS_BINDSUFFIX & _
                        Binds(Kei).ShapeID & PRESTRESS_IDSUFFIX '数据ID
            ' WriteAllText replaces any earlier file with the same name.
            System.IO.File.WriteAllText(Me.FileName, OutStr)
        End If
        End If
        End If
        Next
    End Sub
    '读取预应力损失数据文件（文本格式）
    '输入：数据ID
    '输出：数据文件如果不存在，返回空，否则
    '      输出预应力损失数据文本
    Public Function InputPreStressFile(ByVal DataID As String) As String

        Me.DataID = DataID
        ' A missing file gives Nothing rather than an exception.
        If System.IO.File.Exists(Me.FileName) = False Then Return Nothing
        Dim InStr As String = My.Computer.FileSystem.ReadAllText(Me.FileName)
        Return InStr
    End Function
    '读取预应力损失数据文件
    '输入：数据ID
    '输出：数据文件如果不存在，返回空，否则
    '      输出6个预应力损失数据集合
    Public Function InputPreStress(ByVal DataID As String) As List(Of String)()
        Me.DataID = DataID
        If System.IO.File.Exists(Me.FileName) = False Then Return Nothing

        Dim InStr As String = My.Computer.FileSystem.ReadAllText(Me.FileName)
        ' GetPreStress treats each list as one row: item 0 is the position and items 1 to 7 are
        ' the values.
        Dim Data() As List(Of String) = Maths.Array.GetArray(InStr)
        Return Data
    End Function
    '获得预应力
    '输入：数据ID
    '输出：肋高度，各5个阶段的力
    Public Function GetPreStress(ByVal DataID As String) As Maths.Fx()
        ' Under GV_STANDALONG the function returns Nothing.
        If VERSION = GV_STANDALONG Then Exit Function
        Dim Str As List(Of String)(), Res() As Maths.Fx
        Str = Me.InputPreStress(DataID)
        If Str Is Nothing Then Return Nothing

        ReDim Res(6)
        Dim i As Integer
        For i = 0 To 6
            Res(i) = New Maths.Fx
            ' The arrays start at the full row count and are trimmed once blank rows are known.
            ReDim Res(i).Xi(UBound(Str)), Res(i).Yi(UBound(Str))
        Next
        Dim k, j As Integer : j = 0
        For k = 0 To UBound(Str)
            ' A row with an empty first field, such as a trailing blank line, is skipped and does
            ' not advance j.
            If Str(k)(0) = "" Then Continue For     '判空
            For i = 0 To 6
                ' Text fields become Doubles by implicit conversion, and column i+1 becomes curve
                ' i.
                Res(i).Xi(j) = Str(k)(0)            '肋高度
                Res(i).Yi(j) = Str(k)(i + 1)        '各阶段力
            Next
            j += 1                                  '非空计数
        Next
        ' With 5 rows of which one is blank, j is 4 and each array is cut to indices 0 to 3. When
        ' j is 0 the arrays keep their zero-filled length.
        If j > 0 Then                              '非空数大于0时，重新设置数组
            For i = 0 To 6
                ReDim Preserve Res(i).Xi(j - 1), Res(i).Yi(j - 1)
            Next
        End If
        Return Res
    End Function
End Class
