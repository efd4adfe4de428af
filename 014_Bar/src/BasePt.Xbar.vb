Imports BeamData
Imports DataIO
Imports Entity

''' <summary>
''' X杆件基本点计算
''' </summary>
Public Class BasePtXbar
    ''' <summary>
    ''' These fields are set only by the constructor and are shared by the subclasses' point
    ''' methods.
    ''' </summary>
    Public InLine As BeamData.InLine
    Public OutLine As BeamData.OutLine
    Public Bars As Bars
    Public Edge As BeamData.PlaneSide
    Public Beam As BeamData.Datas
    Public X0 As Double

    ''' <summary>
    ''' 创建X杆件基本点计算
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal X0 As Double, ByVal Bars As Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As OutLine, ByVal InLine As InLine)
        Me.Bars = Bars
        Me.Edge = Edge
        ' Beam is read from Edge, so Edge must not be Nothing here.
        Me.Beam = Edge.Datas
        Me.X0 = X0
        Me.OutLine = OutLine
        Me.InLine = InLine
    End Sub

    ''' <summary>
    ''' 木垛个数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BoxNum() As Integer
        Get
            ' BoxNum is read from InLine each time, so it follows whatever InLine currently holds.
            Return InLine.BoxNum
        End Get
    End Property

    ''' <summary>
    ''' 倒角
    ''' </summary>
    ''' <remarks></remarks>
    Public LeftCharmferPt0() As Point
    ''' <summary>
    ''' These point arrays stay Nothing until a subclass's GetBasePt fills them.
    ''' </summary>
    Public LeftCharmferPt1() As Point
    Public RightCharmferPt0() As Point
    Public RightCharmferPt1() As Point

    Public LeftArmSidePt() As Double

    Public RightArmSidePt() As Double
    Public WebLeftPt1() As Point
    Public WebRightPt1() As Point
    Public WebLeftPt2() As Point        '增加的平行腹板的左侧客车线交点
    Public WebRightPt2() As Point       '增加的平行腹板的右侧客车线交点
    ''' <summary>
    ''' LeftOutWebXBar indexes these by web id, so they need BoxNum + 1 entries in every section
    ''' passed to it.
    ''' </summary>
    Public WebLeftMaxPt() As Point
    Public WebRightMaxPt() As Point
    Public WebLeftMaxPt2() As Point     '翼缘扩大后平行腹板的左侧客车线交点
    Public WebRightMaxPt2() As Point    '翼缘扩大后平行腹板的右侧客车线交点
    Public WebLeftMinPt() As Point
    Public WebRightMinPt() As Point
    Public WebLeftMinPt2() As Point
    Public WebRightMinPt2() As Point

    ''' <summary>
    ''' 获得各点的基本交点参考
    ''' 客车线交点参考
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub GetBasePt()

    End Sub
End Class

''' <summary>
''' 中层左侧环绕X杆件
''' </summary>
''' <remarks></remarks>
Public Class LeftOutWebXBar

    Public Shared Function GetInWebXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Entity.Line), ByVal DataBar As Data, ByVal Edge As BeamData.PlaneSide) As List(Of BarGroup)
        ' One bar group is built per web, 0 to BoxNum, taken from the first section. So BasePt
        ' must not be empty, and every later section needs at least as many web entries.
        Dim AddBarRangeId As Integer = BasePt(0).BoxNum

        Dim XBars As New List(Of BarGroup)
        Dim MaxPts As List(Of Entity.Point)
        Dim MinPts As List(Of Entity.Point)

        Dim TempPt As Point

        For i As Integer = 0 To AddBarRangeId
            MaxPts = New List(Of Entity.Point)
            MinPts = New List(Of Entity.Point)
            For j As Integer = 0 To BasePt.Count - 1
                TempPt = New Entity.Point
                ' For horizontal side-by-side double bars, the Max2 arrays are read instead of the
                ' Max arrays.
                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    TempPt.Pt = BasePt(j).WebLeftMaxPt2(i).Pt
                Else
                    TempPt.Pt = BasePt(j).WebLeftMaxPt(i).Pt
                End If
                ' Mile carries the section's X0, so each point keeps its place along the girder in
                ' list order.
                TempPt.Mile = BasePt(j).X0

                MaxPts.Add(TempPt)

                TempPt = New Entity.Point

                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    TempPt.Pt = BasePt(j).WebRightMaxPt2(i).Pt
                Else
                    TempPt.Pt = BasePt(j).WebRightMaxPt(i).Pt
                End If
                TempPt.Mile = BasePt(j).X0
                ' The list named MinPts receives the right-side Max points, not the Min arrays.
                MinPts.Add(TempPt)
            Next

            ' A fresh SpreadXBar is made for each web. AlignCenterBaseLineDZ is read only after
            ' GetPLines has run.
            Dim Spread As New SpreadXBar(DataBar, Edge, Cross)
            Spread.IncludeZi = True
            Spread.IncludeZj = True
            Spread.AlignMode = Alignment.Average
            Dim Bars As New BarGroup(DataBar, Edge.Datas.MySys)
            Bars.Pline0 = Spread.GetPLines(MaxPts, MinPts, Nothing, Nothing)
            Bars.CenterZ0 = Spread.AlignCenterBaseLineDZ
            XBars.Add(Bars)
        Next

        ' The result holds BoxNum + 1 groups, one per web, in web order.
        Return XBars
    End Function
End Class


''' <summary>
''' XZ连接杆件计算
''' </summary>
''' <remarks></remarks>
Public Class SpreadVXBar
    Inherits SpreadXBar

    ''' <summary>
    ''' XZ连接杆件计算
    ''' </summary>
    Sub New(ByVal Bar As Data, ByVal Edge As BeamData.PlaneSide, ByVal CrossLine As List(Of Entity.Line))
        ' This class adds nothing to SpreadXBar; all arguments go to its constructor.
        MyBase.New(Bar, Edge, CrossLine)
    End Sub
End Class
