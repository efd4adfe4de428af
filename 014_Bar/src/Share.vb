Public Class Share
    ''' <summary>
    ''' Returns the largest Diameter, not OutDiameter, over up to five groups. Groups passed as
    ''' Nothing are skipped, and it returns 0 when every group is Nothing. Entries inside a group
    ''' are read without a Nothing check.
    ''' </summary>
    Public Shared Function GetBarMaxDiameter(ByVal BarA() As Data, Optional ByVal BarB() As Data = Nothing, Optional ByVal BarC() As Data = Nothing, Optional ByVal BarD() As Data = Nothing, Optional ByVal BarE() As Data = Nothing) As Double
        Dim i0 As Integer, MaxV As Double

        ' 输入:  BarA-E, 可有多组钢筋
        ' 输出： MaxV,   所有输入钢筋中最大的直径
        MaxV = 0
        If BarA Is Nothing = False Then
            For i0 = 0 To UBound(BarA)
                If MaxV < BarA(i0).Diameter Then MaxV = BarA(i0).Diameter
            Next
        End If
        If BarB Is Nothing = False Then
            For i0 = 0 To UBound(BarB)
                If MaxV < BarB(i0).Diameter Then MaxV = BarB(i0).Diameter
            Next
        End If

        If BarC Is Nothing = False Then
            For i0 = 0 To UBound(BarC)
                If MaxV < BarC(i0).Diameter Then MaxV = BarC(i0).Diameter
            Next
        End If

        If BarD Is Nothing = False Then
            For i0 = 0 To UBound(BarD)
                If MaxV < BarD(i0).Diameter Then MaxV = BarD(i0).Diameter
            Next
        End If

        If BarE Is Nothing = False Then
            For i0 = 0 To UBound(BarE)
                If MaxV < BarE(i0).Diameter Then MaxV = BarE(i0).Diameter
            Next
        End If
        Return MaxV

    End Function
    ''' <summary>
    ''' Works like LabelBarsByDiameter. A bar labelled STR whose Diameter is at position i1&gt;0 of
    ''' D becomes STR_i1. With D={16,20}, a bar "A" of diameter 20 becomes "A_1", and one of
    ''' diameter 16 stays "A".
    ''' </summary>
    Public Shared Sub GetIndexSuffix(ByVal STR As String, ByRef Bars() As Data, ByVal D() As Integer)
        Dim i0 As Integer, i1 As Integer, STR0 As String
        '根据不同的直径给相同的序号添加下标

        ' 输入：       STR   -- 带下标的截面图的序号（是一个序号）
        '       　    Bars() -- 一组钢筋数据
        '             D()   -- 直径
        ' 输出：       Bars().Index 可能添加下标
        If Bars Is Nothing Then Exit Sub

        For i0 = 0 To UBound(Bars)
            If Bars(i0) IsNot Nothing Then
                If Bars(i0).Index = STR Then
                    For i1 = 0 To UBound(D)
                        If Bars(i0).Diameter = D(i1) And i1 > 0 Then
                            STR0 = STR & "_" & i1
                            Bars(i0).Index = STR0
                            Exit For
                        End If
                    Next
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Keeps the Copy of every bar whose span, widened by CenterToEdge plus 0.001 on each side,
    ''' strictly contains X0. It returns Nothing when no bar qualifies.
    ''' </summary>
    Public Shared Function GetSectionBars(ByVal Bar() As Data, ByVal X0 As Double, ByVal BeamL As Double, ByVal CenterToEdge As Double) As Data()
        Dim BarS() As Data, I0%, Xs0#, Xe0#, N0%
        '将某一个截面处的钢筋抽取出来。

        BarS = Nothing
        ' Clamping X0 into [0.1, BeamL-0.1] keeps a section taken at a beam end inside the bars
        ' there. For example, with BeamL=6000 and X0=0, X0 becomes 0.1. A bar from 0 to 3000 with
        ' CenterToEdge=50 then has the window (-50.001, 3050.001) and is included.
        If X0 < 0.1 Then X0 = 0.1
        If X0 > BeamL - 0.1 Then X0 = BeamL - 0.1
        N0 = 0
        If Bar Is Nothing = False Then
            ReDim BarS(UBound(Bar))
            For I0 = 0 To UBound(Bar)
                Xs0 = Bar(I0).StartXi - CenterToEdge - 0.001
                Xe0 = Bar(I0).EndXi + CenterToEdge + 0.001
                If X0 > Xs0 And X0 < Xe0 Then
                    BarS(N0) = Bar(I0).Copy
                    N0 = N0 + 1
                End If
            Next
        End If

        If N0 > 0 Then
            ReDim Preserve BarS(N0 - 1)
        Else
            BarS = Nothing
        End If
        Return BarS

    End Function

End Class
