Imports System.Math
Imports Maths
Imports System.Collections.Generic

''' <summary>
''' 标注文字移动量
''' </summary>
''' <remarks></remarks>
Public Class DimTextMove
    ''' <summary>
    ''' Text height, width factor and a scale applied to every dimension length; GetTextLocation
    ''' multiplies them into two comparable drawing lengths per dimension: the room a segment
    ''' offers and the length its label needs.
    ''' </summary>
    Private DimTextH As Double
    Private TextWidth As Double
    Private SpaceScaleK As Double
    Sub New(ByVal DimTextH As Double, ByVal TextWidth As Double, ByVal SpaceScaleK As Double)
        Me.DimTextH = DimTextH
        Me.TextWidth = TextWidth
        ' A zero height or width factor would make every estimated text length zero, so every
        ' label would count as fitting; zero is replaced with 2 and 0.8.
        If Me.DimTextH = 0 Then Me.DimTextH = 2
        If Me.TextWidth = 0 Then Me.TextWidth = 0.8
        ' SpaceScaleK gets no default: with zero, every segment offers zero room, so every
        ' nonempty label counts as not fitting.
        Me.SpaceScaleK = SpaceScaleK
    End Sub

    ''' <summary> 
    ''' 获取标注文字坐标
    ''' </summary>
    ''' <param name="DimI"></param>
    ''' <param name="StartToLeftSide">第一个标注文字是否靠在左侧引线上</param>
    ''' <param name="LastToRightSide">最后一个标注文字是否靠在右侧引线上</param>
    ''' <remarks></remarks>
    Public Overridable Sub GetTextLocation(ByRef DimI() As DimHV, Optional ByVal StartToLeftSide As Boolean = True, Optional ByVal LastToRightSide As Boolean = True)
        ' A missing or empty chain leaves every TextMoveDir untouched.
        If DimI Is Nothing Then Exit Sub
        If DimI.Length = 0 Then Exit Sub
        Dim Num As Integer = UBound(DimI) + 1
        ' MaxDimdis(i) is the room dimension i offers (its length times SpaceScaleK) and
        ' TextMaxL(i) is the estimated length of its label; all later decisions compare these
        ' two arrays index by index.
        Dim MaxDimdis(Num - 1) As Double
        Dim TextMinL(Num - 1), TextMaxL(Num - 1) As Double
        Dim Angpt(Num - 1) As Double
        Dim i As Integer
        For i = 0 To Num - 1 '各部分长度 
            MaxDimdis(i) = DimI(i).DimDistance * SpaceScaleK
            Dim Len_str As Integer = 0 '文字中字符数量
            Dim k As Integer
            ' Every character counts once and a "." counts twice. For example, "12.5" gives 5,
            ' and with height 2 and width factor 0.8 the estimate is 5 * 2 * 0.8 * 0.65 = 5.2.
            For k = 1 To Len(DimI(i).TextString)
                Len_str = Len_str + 1
                If Mid(DimI(i).TextString, k, 1) = "." Then  '小数点宽度较小，增加一点 
                    Len_str = Len_str + 1
                End If
            Next
            TextMaxL(i) = Len_str * DimTextH * TextWidth * 0.65
            Angpt(i) = DimI(i).BaseLine.Angle
            ' Every label starts as NoMove, so results from an earlier call do not carry over;
            ' the passes below treat NoMove as "not yet placed".
            DimI(i).TextMoveDir = TextMoveDirection.NoMove '//标注文字的移动类型 
        Next

        ' The first label is handled on its own when it does not fit. With StartToLeftSide it
        ' goes left, outside the chain. Otherwise it may go right into segment 1 only if half
        ' that segment's spare room, less this label, exceeds 2. For example, room 20 and text
        ' 6 give 7, and 7 minus a label of 4 gives 3 > 2, so MoveRight; otherwise MoveUp.
        If MaxDimdis(0) < TextMaxL(0) Then
            If StartToLeftSide Then
                DimI(0).TextMoveDir = TextMoveDirection.MoveLeft
            ElseIf Num = 1 Then
                DimI(0).TextMoveDir = TextMoveDirection.MoveUp
            Else
                Dim sign As Double = (MaxDimdis(1) - TextMaxL(1)) / 2 - TextMaxL(0)
                If sign > 2 Then
                    DimI(0).TextMoveDir = TextMoveDirection.MoveRight
                Else
                    DimI(0).TextMoveDir = TextMoveDirection.MoveUp
                End If
            End If
        End If
        ' This mirrors the first-label rule for the last label: it moves right when
        ' LastToRightSide, or left into the second-to-last segment when half that segment's
        ' spare room, less this label, exceeds 2, or up otherwise.
        If MaxDimdis(Num - 1) < TextMaxL(Num - 1) Then
            If LastToRightSide Then
                DimI(Num - 1).TextMoveDir = TextMoveDirection.MoveRight
            ElseIf Num = 1 Then
                DimI(Num - 1).TextMoveDir = TextMoveDirection.MoveUp
            Else
                Dim sign As Double = (MaxDimdis(Num - 2) - TextMaxL(Num - 2)) / 2 - TextMaxL(Num - 1)
                If sign > 2 Then
                    DimI(Num - 1).TextMoveDir = TextMoveDirection.MoveLeft
                Else
                    DimI(Num - 1).TextMoveDir = TextMoveDirection.MoveUp
                End If
            End If
        End If

        '向外延长线并加上一定距离
        Dim BaseLine, LeftLine As Line
        ' The first dimension's base line is ordered by OrderLineDirecton and lengthened by
        ' 100 at both ends; the side on which the end of the first dimension's left extension
        ' line lies decides whether perpendicular moves go up or down.
        BaseLine = DimI(0).BaseLine.OrderLineDirecton
        BaseLine = BaseLine.Extend(100, 100)
        LeftLine = DimI(0).GetLeftLine
        Dim pt() As Double = LeftLine.Pt2
        ' Ir is passed to the passes below as DimDirAtRight: True leads to MoveDown and False
        ' to MoveUp for single labels.
        Dim Ir As Boolean = PointDir.AtRight(pt, BaseLine)

        ' The order matters: call1 places single non-fitting labels first, and call2 then only
        ' sees pairs whose two labels are both still NoMove, reading the directions call1 has
        ' already set on their neighbours.
        call1(MaxDimdis, TextMaxL, DimI, Ir)
        call2(MaxDimdis, TextMaxL, DimI, Ir)
        call3(MaxDimdis, TextMaxL, DimI, Ir)

        Call4(MaxDimdis, TextMaxL, DimI)
    End Sub


    '把一个标注文字单独放外面的情况
    Private Sub call1(ByVal DimDis() As Double, ByVal TextL() As Double, ByVal DimI() As DimHV, ByVal DimDirAtRight As Boolean)
        ' Only inner dimensions 1 to Num-2 are visited, because each one reads both
        ' neighbours; the ends were decided above. With fewer than three dimensions the loop
        ' does not run.
        For i As Integer = 1 To UBound(DimDis) - 1
            Dim TextLeftArea As Double = GetLeftTextArea(DimI, DimDis, TextL, i)  '获取当前标注的左侧空间 
            Dim TextRightArea As Double = GetRightTextArea(DimI, DimDis, TextL, i)
            Dim L1, L2 As Double
            ' L1 and L2 are the clearances left over on each side once the label is centred on
            ' its segment and spills past it. For example, with DimDis(i)=3, TextL(i)=5 and an
            ' unmoved left neighbour of room 10 and text 4, TextLeftArea = 3 and L1 = 3 + 1.5
            ' - 2.5 = 2.
            L1 = TextLeftArea + DimDis(i) / 2 - TextL(i) / 2
            L2 = TextRightArea + DimDis(i) / 2 - TextL(i) / 2
            ' VB's And binds tighter than Or, so each side test reads "(clearance > 1 and
            ' neighbour unmoved) or (clearance > 0.5 and neighbour moved away from this
            ' label)". A label that fails to fit, is unplaced and has clearance on both sides
            ' is moved perpendicular to the chain instead of sideways.
            If DimDis(i) < TextL(i) And DimI(i).TextMoveDir = TextMoveDirection.NoMove And (L1 > 1 And DimI(i - 1).TextMoveDir = TextMoveDirection.NoMove Or L1 > 0.5 And DimI(i - 1).TextMoveDir = TextMoveDirection.MoveLeft) And (L2 > 1 And DimI(i + 1).TextMoveDir = TextMoveDirection.NoMove Or L2 > 0.5 And DimI(i + 1).TextMoveDir = TextMoveDirection.MoveRight) Then
                If DimDirAtRight = False Then
                    DimI(i).TextMoveDir = TextMoveDirection.MoveUp
                Else
                    DimI(i).TextMoveDir = TextMoveDirection.MoveDown
                End If
            End If
        Next

        ' This second pass handles labels that are still unplaced and moves them sideways into
        ' a neighbouring segment.
        For i As Integer = 1 To UBound(DimDis) - 1
            Dim LeftMove, RightMove As Boolean
            LeftMove = False
            RightMove = False
            If DimDis(i) < TextL(i) And DimI(i).TextMoveDir = TextMoveDirection.NoMove Then
                ' A neighbour segment can take the label if its own label fits, or if its own
                ' label does not fit but has already moved away. A room exactly equal to its
                ' text satisfies neither > nor <, so it does not qualify.
                If DimDis(i - 1) > TextL(i - 1) Or (DimDis(i - 1) < TextL(i - 1) And DimI(i - 1).TextMoveDir = TextMoveDirection.MoveLeft) Then LeftMove = True

                If DimDis(i + 1) > TextL(i + 1) Or (DimDis(i + 1) < TextL(i + 1) And DimI(i + 1).TextMoveDir = TextMoveDirection.MoveRight) Then RightMove = True

                ' Both sides must qualify, otherwise the label stays NoMove. The larger
                ' neighbour segment is chosen, and on a tie the right one is used.
                If LeftMove And RightMove Then
                    If DimDis(i - 1) > DimDis(i + 1) Then
                        ' The label slides fully into the neighbour only if half the
                        ' neighbour's spare room, less this label, exceeds 2. For example, (16
                        ' - 4) / 2 - 3 = 3 gives MoveLeft; a smaller margin gives the diagonal
                        ' MoveLeftDown.
                        If (DimDis(i - 1) - TextL(i - 1)) / 2 - TextL(i) > 2 Then
                            DimI(i).TextMoveDir = TextMoveDirection.MoveLeft
                        Else
                            DimI(i).TextMoveDir = TextMoveDirection.MoveLeftDown
                        End If
                    Else
                        If (DimDis(i + 1) - TextL(i + 1)) / 2 - TextL(i) > 2 Then
                            DimI(i).TextMoveDir = TextMoveDirection.MoveRight
                        Else
                            DimI(i).TextMoveDir = TextMoveDirection.MoveRightDown
                        End If
                    End If
                End If
            End If
        Next

    End Sub

    '有两个标注文字单独放外面的情况
    Private Sub call2(ByVal DimDis() As Double, ByVal TextL() As Double, ByVal DimI() As DimHV, ByVal DimDirAtRight As Boolean)
        ' This pass looks at pairs i, i+1 of adjacent inner labels. The upper bound keeps i+2
        ' in range as the right neighbour.
        For i As Integer = 1 To UBound(DimDis) - 2
            Dim LeftMove, RightMove As Boolean
            LeftMove = False
            RightMove = False
            ' Both labels of the pair must overflow their segments and still be unplaced after
            ' call1.
            If DimDis(i) < TextL(i) And DimI(i).TextMoveDir = TextMoveDirection.NoMove And DimDis(i + 1) < TextL(i + 1) And DimI(i + 1).TextMoveDir = TextMoveDirection.NoMove Then '需要平移的标注
                If DimDis(i - 1) > TextL(i - 1) Or (DimDis(i - 1) < TextL(i - 1) And DimI(i - 1).TextMoveDir = TextMoveDirection.MoveLeft) Then LeftMove = True

                If DimDis(i + 2) > TextL(i + 2) Or (DimDis(i + 2) < TextL(i + 2) And DimI(i + 2).TextMoveDir = TextMoveDirection.MoveRight) Then RightMove = True

                If LeftMove And RightMove Then
                    ' The label on the longer segment of the pair is moved perpendicular; a
                    ' tie picks i+1. When DimDirAtRight, only that label moves down and its
                    ' partner stays centred. Otherwise it moves up and its partner moves
                    ' diagonally down, away from it.
                    If DimDis(i) > DimDis(i + 1) Then
                        If DimDirAtRight Then
                            DimI(i).TextMoveDir = TextMoveDirection.MoveDown
                            DimI(i + 1).TextMoveDir = TextMoveDirection.NoMove
                        Else
                            DimI(i).TextMoveDir = TextMoveDirection.MoveUp
                            DimI(i + 1).TextMoveDir = TextMoveDirection.MoveRightDown
                        End If
                    Else
                        If DimDirAtRight Then
                            DimI(i + 1).TextMoveDir = TextMoveDirection.MoveDown
                            DimI(i).TextMoveDir = TextMoveDirection.NoMove
                        Else
                            DimI(i + 1).TextMoveDir = TextMoveDirection.MoveUp
                            DimI(i).TextMoveDir = TextMoveDirection.MoveLeftDown
                        End If
                    End If
                    ' In VB.NET, changing the loop counter inside the body changes the
                    ' iteration, so together with Next the partner i+1 is skipped and the scan
                    ' resumes at i+2.
                    i = i + 1
                End If
            End If
        Next


    End Sub

    '有三个标注文字单独放外面的情况
    Private Sub call3(ByVal DimDis() As Double, ByVal TextL() As Double, ByVal DimI() As DimHV, ByVal DimDirAtRight As Boolean)
        Exit Sub '暂不处理
        For i As Integer = 1 To UBound(DimDis) - 3
            Dim LeftMove, RightMove As Boolean
            LeftMove = False
            RightMove = False
            If DimDis(i) < TextL(i) And DimI(i).TextMoveDir = TextMoveDirection.NoMove And DimDis(i + 1) < TextL(i + 1) And DimI(i + 1).TextMoveDir = TextMoveDirection.NoMove And DimDis(i + 2) < TextL(i + 2) And DimI(i + 2).TextMoveDir = TextMoveDirection.NoMove Then
                If DimDis(i - 1) > TextL(i - 1) Or (DimDis(i - 1) < TextL(i - 1) And DimI(i - 1).TextMoveDir = TextMoveDirection.MoveLeft) Then LeftMove = True

                If DimDis(i + 3) > TextL(i + 3) Or (DimDis(i + 3) < TextL(i + 3) And DimI(i + 3).TextMoveDir = TextMoveDirection.MoveRight) Then RightMove = True

                If LeftMove And RightMove Then
                    If DimDirAtRight Then
                        DimI(i).TextMoveDir = TextMoveDirection.MoveDown
                        DimI(i + 1).TextMoveDir = TextMoveDirection.NoMove
                        DimI(i + 2).TextMoveDir = TextMoveDirection.MoveDown
                    Else
                        DimI(i).TextMoveDir = TextMoveDirection.MoveLeftDown
                        DimI(i + 1).TextMoveDir = TextMoveDirection.MoveUp
                        DimI(i + 2).TextMoveDir = TextMoveDirection.MoveRightDown
                    End If
                    i = i + 2
                End If
            End If
        Next
    End Sub

    '所有标注文字单独放外面的情况
    Private Sub call4(ByVal DimDis() As Double, ByVal TextL() As Double, ByVal DimI() As DimHV)
        Exit Sub
        For i As Integer = 0 To UBound(DimDis) - 4
            Dim move As Boolean = False
            For k As Integer = 0 To 3
                If DimDis(i + k) > TextL(i + k) Then
                    move = True
                    Exit For
                End If
            Next
            If move = False Then
                DimI(i + 0).TextMoveDir = TextMoveDirection.MoveUp
                DimI(i + 1).TextMoveDir = TextMoveDirection.MoveDown
                DimI(i + 2).TextMoveDir = TextMoveDirection.MoveUp
                DimI(i + 3).TextMoveDir = TextMoveDirection.MoveDown
                i = i + 3
            End If
        Next

    End Sub

    ''' <summary>
    ''' This returns the room on the left of label i that comes from segment i-1. If that label
    ''' moved left, the whole segment length plus 0.25 is free. If it is unmoved, half its spare
    ''' room is free, e.g. (8 - 4) / 2 = 2, which is negative when that text overflows. Any
    ''' other move gives 0.
    ''' </summary>
    Private Function GetLeftTextArea(ByVal DimI As DimHV(), ByVal BaseLineL As Double(), ByVal TextL As Double(), ByVal i As Integer)
        Dim TextLeftArea As Double = 0
        If DimI(i - 1).TextMoveDir = TextMoveDirection.MoveLeft Then  '标注文字向左移位时，增加0.25
            TextLeftArea = BaseLineL(i - 1) + 0.25
        ElseIf DimI(i - 1).TextMoveDir = TextMoveDirection.NoMove Then '标注文字无移动时，用标注之间的距离减标注文字的距离来求剩余的空间
            TextLeftArea = (BaseLineL(i - 1) - TextL(i - 1)) / 2
        End If
        Return TextLeftArea   '返回当前标注的左侧空间
    End Function
    ''' <summary>
    ''' This is the mirror of GetLeftTextArea for segment i+1: a label that moved right frees
    ''' the whole length plus 0.25, an unmoved one frees half its spare room, and any other move
    ''' gives 0.
    ''' </summary>
    Private Function GetRightTextArea(ByVal DimI As DimHV(), ByVal BaseLineL As Double(), ByVal TextL As Double(), ByVal i As Integer)
        Dim TextRightArea As Double = 0
        If DimI(i + 1).TextMoveDir = TextMoveDirection.MoveRight Then   '标注文字向右移位时，增加0.25
            TextRightArea = BaseLineL(i + 1) + 0.25
        ElseIf DimI(i + 1).TextMoveDir = TextMoveDirection.NoMove Then  '标注文字无移动时，用标注之间的距离减标注文字的距离来求剩余的空间
            TextRightArea = (BaseLineL(i + 1) - TextL(i + 1)) / 2
        End If
        Return TextRightArea  '返回当前标注的右侧空间
    End Function


End Class
''' <summary>
''' 处理平移、缩放、旋转、镜像的相关功能
''' </summary>
''' <remarks></remarks>
Public Class ChangeCoord
    ''' <summary>
    ''' 坐标数据修改（平移、缩放、旋转）
    ''' </summary>
    ''' <param name="Pt"></param>
    ''' <param name="BasePt"></param>
    ''' <param name="MovePt"></param>
    ''' <param name="ScaleK"></param>
    ''' <param name="Rotation">旋转多少度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Change(ByVal Pt() As Double, ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal ScaleK As Double, ByVal Rotation As Double) As Double()
        ' A missing point yields Nothing, and a missing base becomes the origin through ReDim.
        ' The point is rotated and then scaled about BasePt, and then shifted by MovePt -
        ' BasePt, so the base lands on MovePt. For example, (2,0,0) about the origin with
        ' Rotation π/2, ScaleK 2 and MovePt (10,0,0) goes to (0,2), then (0,4), then (10,4).
        If IsNothing(Pt) Then Return Nothing
        If IsNothing(BasePt) Then
            ReDim BasePt(2)
        End If

        Dim Newpt() As Double = Rotate(Pt, BasePt, Rotation)
        Newpt = Scale(Newpt, ScaleK, BasePt)
        Newpt = Move(Newpt, BasePt, MovePt)
        Return Newpt
    End Function
    ''' <summary>
    ''' 直线修改（平移、缩放、旋转）
    ''' </summary>
    ''' <param name="Line"></param>
    ''' <param name="BasePt"></param>
    ''' <param name="MovePt"></param>
    ''' <param name="ScaleK"></param>
    ''' <param name="Rotation"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Change(ByVal Line As Line, ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal ScaleK As Double, ByVal Rotation As Double) As Line
        If IsNothing(Line) Then Return Nothing
        ' A new Line is built from the two transformed endpoints and the layer, so the source
        ' line is left as it was.
        Dim Newline As New Line
        Newline.Pt1 = Change(Line.Pt1, BasePt, MovePt, ScaleK, Rotation)
        Newline.Pt2 = Change(Line.Pt2, BasePt, MovePt, ScaleK, Rotation)
        Newline.Layer = Line.Layer
        Return Newline
    End Function
    ''' <summary>
    ''' 圆修改（平移、缩放、旋转）
    ''' </summary>
    ''' <param name="circle"></param>
    ''' <param name="BasePt"></param>
    ''' <param name="MovePt"></param>
    ''' <param name="ScaleK"></param>
    ''' <param name="Rotation"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Change(ByVal circle As Circle, ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal ScaleK As Double, ByVal Rotation As Double) As Circle
        If IsNothing(circle) Then Return Nothing
        Dim Newcircle As New Circle
        Newcircle.Center = Change(circle.Center, BasePt, MovePt, ScaleK, Rotation)
        ' Only the centre goes through Change; the radius is multiplied by ScaleK, and
        ' rotation has no effect on a circle.
        Newcircle.Radius = circle.Radius * ScaleK
        Newcircle.Layer = circle.Layer
        Return Newcircle
    End Function

    ''' <summary>
    ''' 多段线修改（平移、缩放、旋转）
    ''' </summary>
    ''' <param name="PLine"></param>
    ''' <param name="BasePt"></param>
    ''' <param name="MovePt"></param>
    ''' <param name="ScaleK"></param>
    ''' <param name="Rotation"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Change(ByVal PLine As Pline, ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal ScaleK As Double, ByVal Rotation As Double) As Pline
        If IsNothing(PLine) Then Return Nothing
        Dim Newpline As New Pline
        Dim i As Integer
        ' Each vertex becomes a fresh Entity.Point that carries only the transformed Pt; the
        ' source polyline's points are not modified.
        For i = 0 To PLine.Pts.Count - 1
            Dim NewPoint As New Entity.Point
            NewPoint.Pt = Change(PLine.Pts(i).Pt, BasePt, MovePt, ScaleK, Rotation)
            Newpline.Pts.Add(NewPoint)
        Next
        Newpline.Layer = PLine.Layer

        Return Newpline
    End Function

    ''' <summary>
    ''' 对齐标注修改（平移、缩放、旋转）
    ''' </summary>
    ''' <param name="DimA"></param>
    ''' <param name="BasePt"></param>
    ''' <param name="MovePt"></param>
    ''' <param name="ScaleK"></param>
    ''' <param name="Rotation"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Change(ByVal DimA As DimAligned, ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal ScaleK As Double, ByVal Rotation As Double) As DimAligned
        ' A dimension without a BaseLine yields Nothing. A new Line is assigned after Copy, so
        ' setting the transformed points cannot write into DimA.BaseLine even if Copy shares
        ' it.
        If IsNothing(DimA) OrElse IsNothing(DimA.BaseLine) Then Return Nothing
        Dim NewDima As DimAligned = DimA.Copy
        NewDima.BaseLine = New Line
        NewDima.BaseLine.Pt1 = Change(DimA.BaseLine.Pt1, BasePt, MovePt, ScaleK, Rotation)
        NewDima.BaseLine.Pt2 = Change(DimA.BaseLine.Pt2, BasePt, MovePt, ScaleK, Rotation)
        Return NewDima
    End Function

    ''' <summary>
    ''' 直线镜像
    ''' </summary>
    ''' <param name="Lines"></param>
    ''' <param name="Axis"></param>
    ''' <remarks></remarks>
    Public Shared Sub Mirror(ByRef Lines As List(Of Line), ByVal Axis As Line)
        ' Each element is replaced in place by a mirrored new Line; the list object itself
        ' stays the same one the caller holds.
        If IsNothing(Lines) Then Exit Sub
        If Lines.Count = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To Lines.Count - 1
            Dim NewLine As Line = Mirror(Lines(i), Axis)
            Lines(i) = NewLine
        Next
    End Sub
    ''' <summary>
    ''' 多段线镜像
    ''' </summary>
    ''' <param name="PLines"></param>
    ''' <param name="Axis"></param>
    ''' <remarks></remarks>
    Public Shared Sub Mirror(ByRef PLines As List(Of Pline), ByVal Axis As Line)
        ' Each element is replaced by its mirrored polyline; a polyline with no points becomes
        ' Nothing in the list.
        If IsNothing(PLines) Then Exit Sub
        If PLines.Count = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To PLines.Count - 1
            Dim NewPLine As Pline = Mirror(PLines(i), Axis)
            PLines(i) = NewPLine
        Next
    End Sub
    ''' <summary>
    ''' 标注专为镜像
    ''' </summary>
    ''' <param name="DimA"></param>
    ''' <param name="Axis"></param>
    ''' <remarks></remarks>
    Public Shared Sub Mirror(ByRef DimA As List(Of DimAligned), ByVal Axis As Line)
        ' Each element is replaced by its mirrored dimension; a dimension without a BaseLine
        ' becomes Nothing in the list.
        If IsNothing(DimA) Then Exit Sub
        If DimA.Count = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To DimA.Count - 1
            Dim NewDimA As DimAligned = Mirror(DimA(i), Axis)
            DimA(i) = NewDimA
        Next
    End Sub
    ''' <summary>
    ''' 多段线镜像
    ''' </summary>
    ''' <param name="PLine"></param>
    ''' <param name="Axis"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Mirror(ByVal PLine As Pline, ByVal Axis As Line) As Pline
        ' A missing polyline or one with PtNum = 0 returns Nothing; otherwise every vertex is
        ' reflected into a new polyline.
        If IsNothing(PLine) OrElse PLine.PtNum = 0 Then Return Nothing
        Dim Newpline As New Pline
        Dim i As Integer
        For i = 0 To PLine.Pts.Count - 1
            Dim NewPoint As New Entity.Point
            NewPoint.Pt = Mirror(PLine.Pts(i).Pt, Axis)
            Newpline.Pts.Add(NewPoint)
        Next
        Newpline.Layer = PLine.Layer
        Return Newpline
    End Function

    ''' <summary>
    ''' 直线镜像
    ''' </summary>
    ''' <param name="Line"></param>
    ''' <param name="Axis"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Mirror(ByVal Line As Line, ByVal Axis As Line) As Line
        If IsNothing(Line) Then Return Nothing
        Dim NewLine As New Line
        NewLine.Pt1 = Mirror(Line.Pt1, Axis)
        NewLine.Pt2 = Mirror(Line.Pt2, Axis)
        NewLine.Layer = Line.Layer
        Return NewLine
    End Function

    ''' <summary>
    ''' 对齐标注镜像
    ''' </summary>
    ''' <param name="DimA"></param>
    ''' <param name="Axis"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Mirror(ByVal DimA As DimAligned, ByVal Axis As Line) As DimAligned
        If IsNothing(DimA) OrElse IsNothing(DimA.BaseLine) Then Return Nothing
        Dim NewDima As DimAligned = DimA.Copy
        NewDima.BaseLine = New Line
        ' The endpoints are reflected and also swapped, so the new Pt1 is the image of the old
        ' Pt2; code that depends on endpoint order sees it reversed after mirroring.
        NewDima.BaseLine.Pt1 = Mirror(DimA.BaseLine.Pt2, Axis)
        NewDima.BaseLine.Pt2 = Mirror(DimA.BaseLine.Pt1, Axis)
        Return NewDima
    End Function

    ''' <summary>
    ''' 缩放
    ''' </summary>
    ''' <param name="Pt"></param>
    ''' <param name="ScaleK"></param>
    ''' <param name="BasePt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Scale(ByVal Pt() As Double, ByVal ScaleK As Double, ByVal BasePt() As Double) As Double()
        If IsNothing(Pt) Then Return Nothing
        ' The point is placed on the line from BasePt through Pt at distance × ScaleK, e.g.
        ' distance 5 and ScaleK 2 give 10. Within 0.00001 of the base there is no direction to
        ' follow, so the same Pt array is returned unchanged.
        Dim distance As Double = Maths.Geometry.Distance(Pt, BasePt)
        If distance > 0.00001 Then
            Return Maths.Geometry.PointAtLine(distance * ScaleK, BasePt, Pt)
        Else
            Return Pt
        End If
    End Function
    ''' <summary>
    ''' 平移
    ''' </summary>
    ''' <param name="Pt"></param>
    ''' <param name="BasePt"></param>
    ''' <param name="MovePt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Move(ByVal Pt() As Double, ByVal BasePt() As Double, ByVal MovePt() As Double) As Double()
        ' A missing point is taken as the origin. The result is a new array offset by MovePt -
        ' BasePt on each axis, e.g. (1,1,0) with base (0,0,0) and target (5,2,0) becomes
        ' (6,3,0).
        If IsNothing(Pt) Then ReDim Pt(2)
        Dim NewPt(2) As Double
        NewPt(0) = Pt(0) + (MovePt(0) - BasePt(0))
        NewPt(1) = Pt(1) + (MovePt(1) - BasePt(1))
        NewPt(2) = Pt(2) + (MovePt(2) - BasePt(2))
        Return NewPt
    End Function

    ''' <summary>
    ''' 旋转
    ''' </summary>
    ''' <param name="Pt1"></param>
    ''' <param name="BasePt"></param>
    ''' <param name="Alf"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Rotate(ByVal Pt1 As Double(), ByVal BasePt As Double(), ByVal Alf As Double) As Double()
        ' This is the plane rotation about BasePt, counter-clockwise for positive Alf. Cos and
        ' Sin from System.Math take radians, e.g. (1,0) about the origin with Alf = π/2 gives
        ' (0,1). A missing base is the origin.
        If IsNothing(BasePt) Then ReDim BasePt(2)
        Dim NewPt(2) As Double
        NewPt(0) = BasePt(0) + (Pt1(0) - BasePt(0)) * Cos(Alf) - (Pt1(1) - BasePt(1)) * Sin(Alf)  '坐标转换
        NewPt(1) = BasePt(1) + (Pt1(0) - BasePt(0)) * Sin(Alf) + (Pt1(1) - BasePt(1)) * Cos(Alf)

        Return NewPt
    End Function

    ''' <summary>
    ''' 将Pt1点以axis直线镜像
    ''' </summary>
    ''' <param name="Pt1"></param>
    ''' <param name="Axis"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Mirror(ByVal Pt1() As Double, ByVal Axis As Line) As Double()
        If IsNothing(Pt1) Or IsNothing(Axis) Then Return Nothing
        Dim K As Double
        ' K is the slope perpendicular to the axis. Adding 1E-20 keeps the division finite for
        ' a horizontal axis (slope 0), giving a near-vertical K of about -1E20. The foot of
        ' the perpendicular, Pt2, is then found, and the image lies at twice that distance
        ' from Pt1 through Pt2.
        K = -1 / (Axis.Slope + 1.0E-20)
        Dim Pt2() As Double = Maths.Geometry.GetIntersection(Pt1, K, Axis.Pt1, Axis.Slope)
        Dim dis As Double = Maths.Geometry.Distance(Pt1, Pt2)
        Dim NewPt() As Double = Maths.Geometry.PointAtLine(2 * dis, Pt1, Pt2)
        Return NewPt
    End Function

    ''' <summary>
    ''' 移动，缩放，旋转及裁剪对轮廓线每个图元的修改
    ''' </summary>
    ''' <param name="PLs">轮廓线数据</param>
    ''' <param name="BasePt">实体所在基点</param>
    ''' <param name="MovePt">目标处基点</param>
    ''' <param name="Rotation">旋转角度</param>
    ''' <param name="ScaleK">缩放比例（缩放后的缩放量ABS（l1-l2））原长度为l1,现长度为L2</param>
    ''' <param name="Layer">所属层</param>
    ''' <param name="TrimLine">裁剪直线</param>
    ''' <param name="List">盘或者板的形状List</param>
    ''' <param name="TrimLeft">是否裁取直线左侧</param>
    ''' <remarks></remarks>
    Public Shared Sub GetPlines(ByRef PLs As List(Of Pline), ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double, ByVal ScaleK As Double, ByVal Layer As String, ByVal TrimLine As Line, ByVal List As List, ByVal TrimLeft As Boolean)
        ' Trimming happens before the transform, so TrimLine is in the source coordinates.
        ' Each transformed polyline, relayered when Layer is not empty, is added to
        ' List.PLines; polylines for which Change returns Nothing are skipped.
        If IsNothing(PLs) Then Exit Sub
        If PLs.Count = 0 Then Exit Sub
        If Not IsNothing(TrimLine) Then
            PLs = TrimPLsLeft(PLs, TrimLine, TrimLeft)
        End If
        Dim OriPls As New List(Of Pline)
        Dim i As Integer
        For i = 0 To PLs.Count - 1
            Dim NewPL As Pline = Change(PLs(i), BasePt, MovePt, ScaleK, Rotation)
            If IsNothing(NewPL) Then Continue For
            If Layer <> "" Then NewPL.Layer = Layer
            List.PLines.Add(NewPL) '将修改后的PL加到List
            OriPls.Add(NewPL.GetClosedPLine)
        Next
        ' Through ByRef, the caller's variable now receives the closed forms from
        ' GetClosedPLine, while List.PLines keeps the transformed polylines as Change returned
        ' them.
        PLs = Nothing '传出 
        PLs = OriPls
    End Sub

    ''' <summary>
    ''' 移动，缩放，旋转及裁剪对直线集合中每个直线的修改
    ''' </summary>
    ''' <param name="Ls">直线集合</param>
    ''' <param name="BasePt">基点</param>
    ''' <param name="MovePt">目标基点</param>
    ''' <param name="Rotation">旋转角度</param>
    ''' <param name="ScaleK">缩放量</param>
    ''' <param name="Layer">直线所在层</param>
    ''' <param name="TrimLine">裁剪直线</param>
    ''' <param name="List">轮廓线，实心盘或实心板的形状List</param>
    ''' <param name="TrimLeft">是否裁取直线左侧直线</param>
    ''' <remarks></remarks>
    Public Shared Sub Getlines(ByVal Ls As List(Of Line), ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double, ByVal ScaleK As Double, ByVal Layer As String, ByVal TrimLine As Line, ByVal List As List, ByVal TrimLeft As Boolean)
        ' Ls is passed ByVal, so trimming only rebinds the local list and the caller's list is
        ' unchanged. The trim uses source coordinates, and the transformed lines go to
        ' List.Lines.
        If IsNothing(Ls) Then Exit Sub
        If Ls.Count = 0 Then Exit Sub
        If Not IsNothing(TrimLine) Then
            Ls = TrimlinesLeft(Ls, TrimLine, TrimLeft)
        End If
        Dim i As Integer
        For i = 0 To Ls.Count - 1
            Dim Newline As Line = Change(Ls(i), BasePt, MovePt, ScaleK, Rotation)
            If Layer <> "" Then Newline.Layer = Layer
            List.Lines.Add(Newline)
        Next
    End Sub

    ''' <summary>
    ''' 移动，缩放，旋转对集合中每个圆的修改
    ''' </summary>
    ''' <param name="Cs">圆集合</param>
    ''' <param name="BasePt">基点</param>
    ''' <param name="MovePt">目标基点</param>
    ''' <param name="Rotation">旋转角度</param>
    ''' <param name="ScaleK">缩放量</param>
    ''' <param name="Layer">圆所在层</param>
    ''' <param name="TrimLine"></param>
    ''' <param name="List"></param>
    ''' <param name="TrimLeft"></param>
    ''' <remarks></remarks>
    Public Shared Sub GetCircles(ByVal Cs As List(Of Circle), ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double, ByVal ScaleK As Double, ByVal Layer As String, ByVal TrimLine As Line, ByVal List As List, ByVal TrimLeft As Boolean)
        ' Each circle is transformed about BasePt, relayered when Layer is not empty, and
        ' added to List.Circles.
        If IsNothing(Cs) Then Exit Sub
        If Cs.Count = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To Cs.Count - 1
            Dim Newcircle As Circle = Change(Cs(i), BasePt, MovePt, ScaleK, Rotation)
            If Layer <> "" Then Newcircle.Layer = Layer
            List.Circles.Add(Newcircle)
        Next
    End Sub

    ''' <summary>
    ''' 获取转换后的标注信息
    ''' </summary>
    ''' <param name="Dims">标注信息</param>
    ''' <param name="BasePt">基点</param>
    ''' <param name="MovePt">目标基点</param>
    ''' <param name="Rotation">旋转角度</param>
    ''' <param name="ScaleK">缩放量</param>
    ''' <param name="Layer">标注所在层</param>
    ''' <param name="TrimLine">裁剪线</param>
    ''' <param name="List">轮廓线或实心钢板</param>
    ''' <param name="MySys">系统文字、公式信息</param>
    ''' <param name="TrimLeft">裁掉直线左侧的标注</param>
    ''' <remarks></remarks>
    Public Shared Sub GetDims(ByVal Dims As List(Of DimAligned), ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double, ByVal ScaleK As Double, ByVal Layer As String, ByVal TrimLine As Line, ByVal List As List, ByVal MySys As SystemData.Datas, ByVal TrimLeft As Boolean)
        ' Dimensions are trimmed in source coordinates using MySys.Unit before the transform;
        ' each transformed dimension is appended to List.Adims.
        If IsNothing(Dims) Then Exit Sub
        If Dims.Count = 0 Then Exit Sub
        If Not IsNothing(TrimLine) Then
            Dims = TrimDimsLeft(Dims, TrimLine, MySys, TrimLeft)
        End If
        Dim i As Integer
        For i = 0 To Dims.Count - 1
            Dim Newdimaligned As DimAligned = Change(Dims(i), BasePt, MovePt, ScaleK, Rotation)
            List.Adims.Add(Newdimaligned)
        Next
    End Sub

    ''' <summary>
    ''' 裁剪掉一条直线左侧或右侧的轮廓线
    ''' </summary>
    ''' <param name="PLs">轮廓线集合</param>
    ''' <param name="l">直线</param>
    ''' <param name="TrimLeft">为True:表示裁剪掉左侧的轮廓线 为False:表示裁剪掉右侧的轮廓线</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function TrimPLsLeft(ByVal PLs As List(Of Pline), ByVal l As Line, ByVal TrimLeft As Boolean) As List(Of Pline)
        ' TrimLeft True uses GetTrim.TrimLeft, otherwise GetTrim.TrimRight, always with False
        ' as the third argument. Nothing results are dropped, and survivors take the source
        ' polyline's layer.
        Dim NewPls As New List(Of Pline)
        Dim i As Integer
        For i = 0 To PLs.Count - 1
            Dim PLine As Pline
            If TrimLeft Then
                PLine = GetTrim.TrimLeft(PLs(i), l, False)
            Else
                PLine = GetTrim.TrimRight(PLs(i), l, False)
            End If
            If IsNothing(PLine) Then Continue For
            PLine.Layer = PLs(i).Layer
            NewPls.Add(PLine)
        Next
        Return NewPls
    End Function
    ''' <summary>
    ''' 裁剪掉一条直线左侧或者右侧的直线
    ''' </summary>
    ''' <param name="Ls">直线集合</param>
    ''' <param name="l">裁剪直线</param>
    ''' <param name="TrimLeft">为True：裁剪掉左侧直线 为False:裁剪掉右侧直线</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function TrimlinesLeft(ByVal Ls As List(Of Line), ByVal l As Line, ByVal TrimLeft As Boolean) As List(Of Line)
        ' The same TrimLeft/TrimRight choice is applied to each line, and lines for which the
        ' trim returns Nothing are left out of the new list.
        Dim newLs As New List(Of Line)
        Dim i As Integer
        For i = 0 To Ls.Count - 1
            Dim Line As Line
            If TrimLeft Then
                Line = GetTrim.TrimLeft(Ls(i), l, False)
            Else
                Line = GetTrim.TrimRight(Ls(i), l, False)
            End If
            If Not IsNothing(Line) Then
                newLs.Add(Line)
            End If
        Next
        Return newLs
    End Function

    ''' <summary>
    ''' 裁剪掉左侧或者右侧标注
    ''' </summary>
    ''' <param name="Dims">标注集合</param>
    ''' <param name="l">裁剪线</param>
    ''' <param name="MySys">系统</param>
    ''' <param name="TrimLeft">True:裁掉左侧标注 False：裁掉右侧标注</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function TrimDimsLeft(ByVal Dims As List(Of DimAligned), ByVal l As Line, ByVal MySys As SystemData.Datas, ByVal TrimLeft As Boolean) As List(Of DimAligned)
        ' Each dimension is trimmed with MySys.Unit passed to GetTrim; Nothing results are
        ' dropped, so the returned list can be shorter than Dims.
        Dim NewDims As New List(Of DimAligned)
        Dim i As Integer
        For i = 0 To Dims.Count - 1
            Dim Dim1 As DimAligned
            If TrimLeft Then
                Dim1 = GetTrim.TrimLeft(Dims(i), l, MySys.Unit)
            Else
                Dim1 = GetTrim.TrimRight(Dims(i), l, MySys.Unit)
            End If
            If Not IsNothing(Dim1) Then
                NewDims.Add(Dim1)
            End If
        Next
        Return NewDims
    End Function
End Class


''' <summary>
''' Arrow class
''' </summary>
Public Class Arrow
    Public Property VertexPt As Double()
    Public Property EndPt As Double()
    Public Property ArrowEndPt As Double()
    Public Property ArrowEndWidth As Double
    Public Property AddLine As Boolean
    Public Property HollowArrow As Boolean

    Sub New()
        ' ReDim with upper bound 2 gives each point three Double elements, indices 0 to 2, so none
        ' is Nothing after construction.
        ReDim VertexPt(2), EndPt(2), ArrowEndPt(2)
    End Sub

    ''' <summary>
    ''' Pt1 and Pt2 are cloned into the points, so the returned polyline shares no array with the
    ''' caller.
    ''' </summary>
    Public Shared Function GetArrowPLine(ByVal Pt1 As Double(), _
                            ByVal Pt2 As Double(), _
                            ByVal ArrowSize As Double) As Pline

        ' plot arrow
        ' Pt1 = End Point, Pt2 = Vertex point
        ' NOTE: Pt1 -> Pt2
        Dim APLine As Pline
        Dim APt As Point
        Dim Pt3 As Double()

        APLine = New Pline
        ' Pt3 comes from ArrowSize with Pt2 passed first and Pt1 second, and both barbs are offset
        ' from it.
        Pt3 = Geometry.PointAtLine(ArrowSize, Pt2, Pt1)

        APt = New Point
        APt.Pt = Pt1.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        APt.Pt = Pt2.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        ' Barbs sit ArrowSize / 4 to either side, so an ArrowSize of 8 gives offsets of 2.
        APt.Pt = Geometry.LeftPoint(Pt2, Pt3, ArrowSize / 4)
        APLine.Pts.Add(APt)

        APt = New Point
        APt.Pt = Geometry.RightPoint(Pt2, Pt3, ArrowSize / 4)
        APLine.Pts.Add(APt)

        APt = New Point
        ' Repeating the vertex after the right barb gives the order end, vertex, left, right,
        ' vertex.
        APt.Pt = Pt2.Clone()
        APLine.Pts.Add(APt)

        Return APLine

    End Function

End Class

''' <summary>
''' ArrowClosed class
''' </summary>
Public Class ArrowClosed
    Public Property VertexPt As Double()
    Public Property EndPt As Double()
    Public Property ArrowSize As Double
    Public Property Text As String
    Private _textH As Double
    Public Property TextH As Double
        Get
            Dim h As Double = _textH
            ' A stored height of zero, the unset default included, reads back as 2.0; other
            ' values, negatives included, are returned unchanged.
            If h = 0 Then
                h = 2.0
            End If
            Return h
        End Get
        Set(ByVal value As Double)
            _textH = value
        End Set
    End Property
    Public Property ArrowAtLeft As Boolean
    Public Property TextAtLeft As Boolean


    Sub New()
        ReDim VertexPt(2), EndPt(2)
    End Sub

    ''' <summary>
    ''' Add Arrow of arrowClosed to list
    ''' </summary>
    ''' <param name="List">The List</param>
    Public Sub AddList(ByVal List As List)

        Dim APLine As Pline
        Dim APt As Entity.Point
        Dim Pt3 As Double()

        ' plot arrow
        APLine = New Pline
        Pt3 = Geometry.PointAtLine(ArrowSize, VertexPt, EndPt)

        ' Pt2 refers to the same array as EndPt rather than a copy, and it goes uncloned into
        ' tLine.
        Dim Pt2 As Double() = EndPt

        APt = New Point
        APt.Pt = Pt2.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        APt.Pt = VertexPt.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        ' Only one barb is drawn, on the side ArrowAtLeft picks, offset ArrowSize / 3, so 6 gives
        ' 2.
        If Me.ArrowAtLeft Then
            APt.Pt = Geometry.LeftPoint(VertexPt, Pt3, ArrowSize / 3)
        Else
            APt.Pt = Geometry.RightPoint(VertexPt, Pt3, ArrowSize / 3)
        End If

        APLine.Pts.Add(APt)

        List.PLines.Add(APLine)

        APt = New Point
        APt.Pt = Pt3.Clone()
        APLine.Pts.Add(APt)

        List.PLines.Add(APLine)


        Dim tLine As New Line()

        ' TextAtLeft reverses the line the label is placed along: Pt3 to Pt2, or Pt2 to Pt3.
        If Not TextAtLeft Then
            tLine.Pt1 = Pt3
            tLine.Pt2 = Pt2
        Else
            tLine.Pt1 = Pt2
            tLine.Pt2 = Pt3
        End If


        Dim tText As New Entity.Text()
        tText.TextString = Text
        tText.Height = TextH

        tText.InsertPt = Entity.Text.GetTextCenterInsertPt(TextH, tLine, False)
        tText.Alignment = Entity.Text.acAlignment.Middle
        List.Texts.Add(tText)

    End Sub

End Class
