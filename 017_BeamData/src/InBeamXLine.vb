''' <summary>
''' Splits an axis line into the pieces lying between cross beams. The constructor fills four
''' parallel arrays with one slot per span, that is, one more than the number of grid lines. In
''' each slot a start cut (the beam's start side, or the right trimmer of the previous grid)
''' pairs with an end cut (the left trimmer of the next grid, or the beam's end side).
''' GetMidLine0 cuts along the trimmer-0 arrays. GetMidLine1 cuts along the arrays that switch
''' to trimmer 1 where a grid has a chamfer. When GridLine is Nothing or empty, the arrays hold
''' a single slot from StartSide to EndSide.
''' </summary>
Public Class InBeamXLine
    Private mStartSide0 As Entity.Pline                                                                         '开始辅助边线
    Private mEndSide1 As Entity.Pline                                                                           '结束辅助边线
    Private StrartToEnd0() As Entity.Pline                                                                      '分段边线到下一个边线
    Private EndToStart1() As Entity.Pline                                                                       '分段边线到上一个边线
    Private Beams0() As Entity.Pline                                                                            '上一个辅助边线
    Private Beams1() As Entity.Pline                                                                            '下一个辅助边线
    Public Sub New(ByVal GridLine As VGridLinePlaneTop(), ByVal StartSide As Entity.Pline, ByVal EndSide As Entity.Pline)
        MyBase.New()
        InSet(GridLine, StartSide, EndSide)
    End Sub
    Private Sub InSet(ByVal GridLine As VGridLinePlaneTop(), ByVal StartSide As Entity.Pline, ByVal EndSide As Entity.Pline)
        '将同一跨度上内分分割跨度边线
        If GridLine Is Nothing OrElse GridLine.Length = 0 Then
            ReDim StrartToEnd0(0)
            ReDim EndToStart1(0)
            ReDim Beams0(0)
            ReDim Beams1(0)
            StrartToEnd0(0) = StartSide
            EndToStart1(0) = StartSide
            Beams0(0) = EndSide
            Beams1(0) = EndSide
            Return
        End If
        ' Example with two grids, giving three slots: slot 0 runs from StartSide to grid 0's
        ' left trimmer, slot 1 from grid 0's right to grid 1's left, and slot 2 from grid 1's
        ' right to EndSide.
        Dim mNum = UBound(GridLine) + 1

        ReDim StrartToEnd0(mNum + 1 - 1)
        ReDim EndToStart1(mNum + 1 - 1)
        ReDim Beams0(mNum + 1 - 1)
        ReDim Beams1(mNum + 1 - 1)
        For I As Integer = 0 To mNum + 1 - 1
            If I = 0 Then
                StrartToEnd0(I) = StartSide
                EndToStart1(I) = StartSide
                Beams0(I) = GridLine(I).LeftTrimer0
                ' A chamfer width under 0.002 counts as no chamfer, so the side-1 array reuses
                ' trimmer 0. Otherwise it takes trimmer 1.
                If GridLine(I).CharmferWidth < 0.002 Then
                    Beams1(I) = GridLine(I).LeftTrimer0
                Else
                    Beams1(I) = GridLine(I).LeftTrimer1
                End If
            ElseIf I = mNum + 1 - 1 Then
                StrartToEnd0(I) = GridLine(I - 1).RightTrimer0
                If GridLine(I - 1).CharmferWidth < 0.002 Then
                    EndToStart1(I) = GridLine(I - 1).RightTrimer0
                Else
                    EndToStart1(I) = GridLine(I - 1).RightTrimer1
                End If
                Beams0(I) = EndSide
                Beams1(I) = EndSide
            Else
                ' A middle slot spans from the previous grid's right trimmers to the current
                ' grid's left trimmers.
                StrartToEnd0(I) = GridLine(I - 1).RightTrimer0
                If GridLine(I - 1).CharmferWidth < 0.002 Then
                    EndToStart1(I) = GridLine(I - 1).RightTrimer0
                Else
                    EndToStart1(I) = GridLine(I - 1).RightTrimer1
                End If
                Beams0(I) = GridLine(I).LeftTrimer0
                If GridLine(I).CharmferWidth < 0.002 Then
                    Beams1(I) = GridLine(I).LeftTrimer0
                Else
                    Beams1(I) = GridLine(I).LeftTrimer1
                End If
            End If
        Next

    End Sub
    Public Function GetMidLine0(ByVal PLine0 As Entity.Pline) As Entity.Pline()
        '获取一侧轴线被梁分割后组成的边数
        Dim sLines As Entity.Pline()
        ' The result is sized for every slot, then shrunk to the pieces that survive trimming.
        Dim mNum As Integer = UBound(StrartToEnd0) + 1
        ReDim sLines(mNum - 1)
        Dim mIndex As Integer = 0
        For I As Integer = 0 To mNum - 1
            ' A slot missing either cut line is skipped instead of being trimmed against
            ' Nothing.
            If StrartToEnd0(I) Is Nothing = False And Beams0(I) Is Nothing = False Then
                Dim pL = Entity.GetTrim.Trim(PLine0, StrartToEnd0(I), Beams0(I))
                If pL Is Nothing = False Then

                    sLines(mIndex) = pL.Copy(False)
                    mIndex = mIndex + 1
                End If
            End If
        Next
        ' When no piece survives, the method returns Nothing rather than an empty array, so
        ' callers must test for Nothing.
        If mIndex > 0 Then
            ReDim Preserve sLines(mIndex - 1)
        Else
            sLines = Nothing
        End If
        Return sLines
    End Function '获得从PLine0分割后的边线
    ''' <summary>
    ''' Works the same way as GetMidLine0 but uses the chamfer-aware cut pairs EndToStart1 and
    ''' Beams1.
    ''' </summary>
    Public Function GetMidLine1(ByVal PLine1 As Entity.Pline) As Entity.Pline()
        '获取一侧轴线被梁分割后组成的边数
        Dim sLines As Entity.Pline()
        Dim mNum As Integer = UBound(EndToStart1) + 1
        ReDim sLines(mNum - 1)
        Dim mIndex As Integer = 0
        For I As Integer = 0 To mNum - 1
            If EndToStart1(I) Is Nothing = False And Beams1(I) Is Nothing = False Then
                Dim pL = Entity.GetTrim.Trim(PLine1, EndToStart1(I), Beams1(I))
                If pL Is Nothing = False Then

                    sLines(mIndex) = pL.Copy(False)
                    mIndex = mIndex + 1
                End If
            End If
        Next
        ' The same compaction step: Nothing when every slot was skipped or trimmed away.
        If mIndex > 0 Then
            ReDim Preserve sLines(mIndex - 1)
        Else
            sLines = Nothing
        End If
        Return sLines
    End Function '获得从PLine1分割后的边线

End Class
