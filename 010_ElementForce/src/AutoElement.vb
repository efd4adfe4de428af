Imports BeamData
Imports Maths
Imports Entity

Public Class AutoElement
    ''' <summary>
    ''' Beam size data taken from the constructor's Datas; every node set and element set built here
    ''' is created against it.
    ''' </summary>
    Dim BeamSize As DataIO.BeamSize

    ''' <summary>
    ''' Keeps the whole Datas object as well as its identifying fields, because node and stage
    ''' lookups later read its segment, span, pier and grid data.
    ''' </summary>
    Sub New(ByVal BeamI As Datas)
        UserID = BeamI.UserID
        BeamDir = BeamI.BeamDir
        BeamID = BeamI.BeamID
        RailWay = BeamI.RailWay
        DataBeam = BeamI
        BeamSize = BeamI.SizeData
    End Sub

    Dim DataBeam As Datas

    Friend UserID As String
    Friend BeamDir As String
    Friend BeamID As String
    Friend RailWay As Boolean

    ''' <summary>
    ''' Starts from the key positions of GetNodeSliceXi and fills every gap longer than the maximum
    ''' element length with evenly spaced points. A maximum below 0.5, including zero or unset, is
    ''' replaced by 3.0, so a split is always possible.
    ''' </summary>
    Public Function AutoNode(ByVal mData As DataMain) As DataNodes
        Dim MaxL As Double = mData.MaxElementLength
        If MaxL < 0.5 Then MaxL = 3.0#
        Dim Xi As Double() = GetNodeSliceXi()
        Dim XiNew As Double() = Xi.Clone
        For i As Integer = 0 To Xi.Length - 2
            Dim Xi1 = Xi(i)
            Dim Xi2 = Xi(i + 1)
            If Xi2 - Xi1 > MaxL Then
                ' The gap ends are already in the list, so the points added here can repeat
                ' existing ones; the merge below removes them.
                Dim XiAdd As Double() = GetAverageSpace(Xi1, Xi2, MaxL)
                XiNew = Maths.Array.AddArray(XiNew, XiAdd)
            End If
        Next
        ' Points closer than 0.001 are merged and the rest sorted ascending, because node IDs are
        ' handed out in this order.
        Xi = Maths.Array.RejectSame(XiNew, 0.001)
        Maths.Array.MintoMax(Xi)
        '输出
        Dim dNodes = New DataNodes(BeamSize)
        With dNodes
            .NodePt = New List(Of Point)
            For i As Integer = 0 To UBound(Xi)
                Dim nP = New Point
                nP.ID = i + 1
                ' Coordinates are rounded to three decimals, and IDs are 1-based in ascending X.
                nP.Pt(0) = FormatNumber(Xi(i), 3)
                .NodePt.Add(nP)
            Next
        End With
        Return dNodes
    End Function

    ''' <summary>
    ''' Element i joins nodes i+1 and i+2, so the nodes must already be sorted by X; N nodes give
    ''' N-1 elements.
    ''' </summary>
    Public Function GetElement(ByVal mData As DataMain, ByVal nData As DataNodes) As DataElement
        Dim Ele As New DataElement(BeamSize)
        With Ele
            .EleNum = nData.NodePt.Count - 1
            .Eles = New List(Of Element2D)
            For i As Integer = 0 To nData.NodePt.Count - 2
                Dim Ele2D As New Element2D(BeamSize)
                Ele2D.ID = i + 1
                Ele2D.NI = i + 1
                Ele2D.NJ = i + 2
                Ele2D.Type = ElementType.桥面单元
                Ele2D.WeightK = mData.WeightK
                Dim Xi = nData.NodePt(i).Pt(0)
                Dim Xj = nData.NodePt(i + 1).Pt(0)
                Ele2D.StartStage = GetStage(DataBeam.Segment.DivideData, Xi, Xj)
                ' GetStage returns 0 for an element that lies in no segment, so the clamp gives
                ' every element at least stage 1.
                Ele2D.StartStage = Math.Max(Ele2D.StartStage, 1)
                Ele2D.EndStage = 999
                ReDim Ele2D.ReleaveID(5)
                .Eles.Add(Ele2D)
            Next
        End With
        Return Ele
    End Function

    ''' <summary>
    ''' Collects the key X positions: beam ends, supports, segment divisions, interior pier centres,
    ''' bottom-curve points, span midpoints and both faces of each grid. The buffer holds 10001
    ''' entries, and points within 0.1 of each other are merged.
    ''' </summary>
    Private Function GetNodeSliceXi() As Double()
        Dim n As Integer
        Dim Ljs = DataBeam.Segment
        Dim vL = DataBeam.SizeData.SumL
        Dim nXi(10000) As Double
        n = 0
        Dim Xi As Double = 0
        nXi(n) = Xi : n += 1
        nXi(n) = Xi + DataBeam.SizeData.LeftSupportToSide : n += 1
        nXi(n) = Xi + vL - DataBeam.SizeData.RightSupportToSide : n += 1
        For i As Integer = 0 To UBound(Ljs.DivideX)
            nXi(n) = Xi + Ljs.DivideX(i) : n += 1
        Next
        nXi(n) = vL : n += 1
        ' The loop runs from 1 to UBound-1, so the first and last pier centres are not added here.
        For i As Integer = 1 To UBound(DataBeam.SizeData.PierCenterX) - 1 '桥墩等分点
            nXi(n) = Xi + DataBeam.SizeData.PierCenterX(i) : n += 1
        Next
        Dim cxi = BeamData.BeamLowLine.GetSpaneLowCurveXi(DataBeam.SizeData)
        If cxi IsNot Nothing Then
            For i As Integer = 0 To UBound(cxi)
                nXi(n) = cxi(i) : n += 1
            Next
        End If
        '各个分段中间再点之
        If DataBeam.SizeData.SpanNum = 1 Then
            nXi(n) = Xi + (DataBeam.SizeData.SpanXI(0) + DataBeam.SizeData.SpanXJ(0)) / 2 : n += 1
        Else
            For i As Integer = 0 To DataBeam.SizeData.SpanNum - 1 '桥跨中点
                nXi(n) = Xi + (DataBeam.SizeData.SpanXI(i) + DataBeam.SizeData.SpanXJ(i)) / 2 : n += 1
            Next
        End If
        For i As Integer = 0 To DataBeam.Grids.Count - 1
            ' For example, a grid with X0 10 and Thickness 0.4 adds nodes at 9.8 and 10.2.
            nXi(n) = DataBeam.Grids(i).X0 - DataBeam.Grids(i).Thickness / 2 : n += 1
            nXi(n) = DataBeam.Grids(i).X0 + DataBeam.Grids(i).Thickness / 2 : n += 1
        Next
        ReDim Preserve nXi(n - 1)
        nXi = Maths.Array.RejectSame(nXi, 0.1) '每隔0.1剔除掉多余点
        Maths.Array.MintoMax(nXi) '从小到大排序
        Return nXi
    End Function

    ''' <summary>
    ''' An element matches segment i when its ends lie within that segment's bounds, with 0.01 of
    ''' tolerance. When MinOrder is 0 the Order is raised by 1 and the first match wins. Otherwise
    ''' the loop goes on, so the last match wins. No match returns 0.
    ''' </summary>
    Private Function GetStage(ByVal n As DataIO.DivideData, ByVal Xi As Double, ByVal Xj As Double) As Integer
        Dim t As Integer
        For i As Integer = 0 To n.Num - 1
            If Xi + 0.01 > n.Xi(i) And Xj - 0.01 < n.Xj(i) Then
                t = n.Order(i)
                If n.MinOrder = 0 Then
                    t += 1
                    Exit For
                End If
            End If
        Next
        Return t
    End Function

    ''' <summary>
    ''' Splits the gap into spacings no longer than MaxL and turns them into absolute positions
    ''' measured from Xi.
    ''' </summary>
    Private Function GetAverageSpace(ByVal Xi As Double, ByVal Xj As Double, ByVal MaxL As Double) As Double()
        Dim L = Xj - Xi
        Dim Dis As Double() = Entity.GetSpread.GetAverageSpace(L, MaxL, 0)
        Dim Xs As Double() = Entity.GetSpread.GetXiFromSpace(Xi, Dis, False, False)
        Return Xs
    End Function
End Class
