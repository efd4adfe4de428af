Imports Maths.Geometry

''' <summary>
''' Holds one frame's node and element data and writes its members, node markers, titles and force
''' labels into a shared drawing entity list.
''' </summary>
Public Class Drawing
    ''' <summary>Layers of the upper and lower limit lines of the stress graphs.</summary>
    Friend Const Layer_Max As String = "上限值"
    Friend Const Layer_Min As String = "下限值"
    Friend _nodeData As ElementForce.DataNodes
    Friend _elements As List(Of ElementForce.Element2D)
    Dim UserID As String
    Dim BeamDir As String
    Dim BeamID As String
    Friend _elementData As ElementForce.DataElement
    Friend _entityList As Entity.List
    Dim mTextH As Double

    ''' <summary>
    ''' When Eles is Nothing, the elements stored in EleData are drawn. The extents are computed
    ''' here, once, so MaxX/MaxY/MinX/MinY reflect the nodes present at construction time.
    ''' </summary>
    Public Sub New(ByVal EleData As ElementForce.DataElement, ByVal Eles As List(Of ElementForce.Element2D), ByVal List As Entity.List)
        Me._elementData = EleData
        UserID = EleData.UserID
        BeamDir = EleData.BeamDir
        BeamID = EleData.BeamID
        _entityList = List
        If Eles Is Nothing Then
            _elements = EleData.Eles
        Else
            _elements = Eles
        End If
        Me._nodeData = EleData.Nodes
        GetNodePt()
    End Sub

    ''' <summary>
    ''' Zero counts as unset, so the getter returns 0.8 until a non-zero value is assigned, and
    ''' assigning 0 restores 0.8.
    ''' </summary>
    Public Property TextH As Double
        Get
            If mTextH = 0 Then Return 0.8
            Return mTextH
        End Get
        Set(ByVal value As Double)
            mTextH = value
        End Set
    End Property


    Public Overridable ReadOnly Property ForceScaleK As Double
        Get
            Return 5
        End Get
    End Property

    ''' <summary>
    ''' The vertical extent of the nodes, which is 0 when there are no nodes.
    ''' </summary>
    Public Overridable ReadOnly Property DwgHeight As Double
        Get
            Return MaxY - MinY
        End Get
    End Property

    Public MaxX, MaxY, MinX, MinY As Double
    ''' <summary>
    ''' The running extremes start at 0 rather than at the first node, so the extents always include
    ''' the origin. For example, nodes with x from 2 to 10 give MinX = 0 and MaxX = 10.
    ''' </summary>
    Private Sub GetNodePt()
        Dim maxEx, maxEy, minEx, minEy As Double
        Dim i As Integer
        ' With no nodes, all four extents keep their default of 0.
        If _elementData.Nodes.NodePt.Count = 0 Then Return
        For i = 0 To _elementData.Nodes.NodePt.Count - 1
            maxEx = Math.Max(maxEx, _nodeData.NodePt(i).Pt(0))
            maxEy = Math.Max(maxEy, _nodeData.NodePt(i).pt(1))
            minEx = Math.Min(minEx, _nodeData.NodePt(i).pt(0))
            minEy = Math.Min(minEy, _nodeData.NodePt(i).pt(1))
        Next
        MaxX = maxEx
        MaxY = maxEy
        MinX = minEx
        MinY = minEy
    End Sub

    Public ReadOnly Property TitleCenterX As Double
        Get
            Return (MinX + MaxX) / 2
        End Get
    End Property

    Public Overridable ReadOnly Property TitleCenterY As Double
        Get
            ' Places the title 2.5 drawing units above the highest node.
            Return MaxY + 2.5
        End Get
    End Property

    Shared Sub DrawingTitle(ByVal Pt() As Double, ByVal Title As String, _
                            ByVal AddGraph As Boolean, ByVal List As Entity.List)
        ' The title is built as a section title with text height 0.8 and no graphic.
        Dim ST As New Block.SectionTitle(Pt, Title, 0.8, 0, 0, 0.3)
        ST.TextType = Block.TitleTextType.NoGraph
        ' Without a graph, the whole section title is added. With one, only its first text is
        ' added, underlined and centred on Pt(0).
        If AddGraph = False Then
            ST.AddList(List)
        Else
            Dim TextA As Entity.Text = ST.GetTextA
            TextA.InsertPt(0) = Pt(0)
            TextA.UnderLine = True
            TextA.Alignment = Entity.Text.acAlignment.acAlignmentCenter
            List.Texts.Add(TextA)
        End If
    End Sub

    Sub DrawingElement(ByVal TextH As Double, ByVal WriteElementIndex As Boolean, _
                     Optional ByVal CenterLine As Boolean = False, _
                         Optional ByVal X0 As Double = 0, Optional ByVal Y0 As Double = 0)

        ' Does nothing unless both an output list and elements are present.
        If _entityList Is Nothing Then Exit Sub
        If _elements Is Nothing Then Exit Sub
        Dim Pt1(2), Pt12(2), PtI(), PtJ() As Double
        Dim i, K As Integer
        Dim Exists As Boolean

        For i = 0 To _elements.Count - 1

            ' Points are cloned, so adding the X0/Y0 offset never changes the element's own
            ' coordinates.
            If CenterLine Then
                PtI = _elements(i).CenterI.Clone
                PtJ = _elements(i).CenterJ.Clone
            Else
                PtI = _elements(i).PtI.Clone
                PtJ = _elements(i).PtJ.Clone
            End If
            Dim Line As New Entity.Line
            Line.Pt1(0) = X0 + PtI(0)
            Line.Pt1(1) = Y0 + PtI(1)
            Line.Pt2(0) = X0 + PtJ(0)
            Line.Pt2(1) = Y0 + PtJ(1)
            Line.Layer = LayerType.ElementLayer
            Line.LineType = LineType.Hidden2
            _entityList.Lines.Add(Line)
            ' The index tag sits at the member midpoint plus the offset and is pushed 0.2 sideways
            ' by LeftPoint, inside a circle of radius 0.15.
            If WriteElementIndex Then
                Pt12(0) = (PtI(0) + PtJ(0)) / 2
                Pt12(1) = (PtI(1) + PtJ(1)) / 2
                Pt12 = LeftPoint(PtI, Pt12, 0.2)
                Pt12(0) = Pt12(0) + X0
                Pt12(1) = Pt12(1) + Y0
                Dim TIC As New Entity.TextInCircle
                TIC.Center = Pt12
                TIC.Radius = 0.15
                TIC.TextString = _elements(i).ID
                TIC.GetList(_entityList)
            End If
        Next

        ' Node numbers are 1-based, so node i is matched against NI/NJ as i + 1. Only nodes used
        ' by at least one element get a marker. This check scans every element for every node.
        For i = 0 To _nodeData.NodePt.Count - 1

            Exists = False
            For K = 0 To _elements.Count - 1
                If _elements(K).NI = i + 1 Or _elements(K).NJ = i + 1 Then
                    Exists = True
                    Exit For
                End If
            Next K

            If Exists = True Then
                Pt1 = CType(_nodeData.NodePt(i).Pt.Clone, Double())
                Pt1(0) = Pt1(0) + X0
                Pt1(1) = Pt1(1) + Y0
                Dim Circle As New Entity.Circle
                Circle.Center = Pt1.Clone
                Circle.Radius = 0.03
                _entityList.Circles.Add(Circle)
                Dim Text As New Entity.Text
                Text.TextString = i + 1
                Text.Height = TextH
                Text.InsertPt(0) = Pt1(0)
                ' The number is centred one text height below the node's marker.
                Text.InsertPt(1) = Pt1(1) - Text.Height
                Text.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
                _entityList.Texts.Add(Text)
            End If
        Next i
    End Sub

    Private Function SortNodesAsX(ByVal Nodes() As ElementForce.NodeDis, _
                       ByVal Pline As Entity.Pline) As ElementForce.NodeDis()
        Dim D As Double
        Dim Nn As ElementForce.NodeDis
        Dim Orders() As ElementForce.NodeDis
        Dim i, J, N As Integer
        Dim PtI(), PtJ() As Double

        ' With a polyline, only nodes lying within 0.0001 of one of its vertices are kept. If none
        ' match, the result is Nothing.
        If Pline Is Nothing Then
            'No Cut
            Orders = Nodes
        Else
            ReDim Orders(UBound(Nodes))
            For i = 0 To UBound(Nodes)
                PtI = _nodeData.GetNodePt(Nodes(i).NodeID)
                For J = 0 To Pline.Pts.Count - 1
                    D = Distance(PtI, Pline.Pts(J).Pt)
                    If D < 0.0001 Then
                        Orders(N) = Nodes(i)
                        N = N + 1
                        Exit For
                    End If
                Next
            Next
            If N = 0 Then Return Nothing
            ReDim Preserve Orders(N - 1)
        End If

        ' An exchange sort that puts the kept nodes in ascending order of x-coordinate. Nodes with
        ' equal x can end up in any order.
        For i = 0 To UBound(Orders) - 1
            For J = i + 1 To UBound(Orders)
                PtI = _nodeData.GetNodePt(Orders(i).NodeID)
                PtJ = _nodeData.GetNodePt(Orders(J).NodeID)
                If PtJ(0) < PtI(0) Then
                    Nn = Orders(J)
                    Orders(J) = Orders(i)
                    Orders(i) = Nn
                End If
            Next
        Next
        Return Orders
    End Function

    Shared Sub WriteLeftText(ByVal List As Entity.List, ByVal PtA() As Double, ByVal Y As Double, ByVal TextH As Double)
        ' Zero values are not written.
        If Y = 0 Then Exit Sub
        Dim Pt(2) As Double
        Dim Text As New Entity.Text
        ' The text is shifted 0.1 text heights left of the anchor point.
        Pt(0) = PtA(0) - 0.1 * TextH
        ' Positive values start 0.2 above the point and are left-aligned. Negative values start
        ' 0.2 below and are right-aligned, so with the vertical angle each reads away from the
        ' point on its own side.
        If Y > 0 Then
            Pt(1) = PtA(1) + 0.2
            Text.Alignment = Entity.Text.acAlignment.acAlignmentLeft
        Else
            Pt(1) = PtA(1) - 0.2
            Text.Alignment = Entity.Text.acAlignment.acAlignmentRight
        End If
        ' Math.Atan(1) is π/4, so the angle is 2·π/4 = π/2 radians and the text runs vertically.
        Text.Angle = 90 / 45 * Math.Atan(1)
        Text.InsertPt = Pt
        Text.TextString = CStr(Y)
        Text.Height = TextH
        List.Texts.Add(Text)
    End Sub

    Shared Sub WriteRightText(ByVal List As Entity.List, ByVal PtA() As Double, ByVal Y As Double, ByVal TextH As Double)
        If Y = 0 Then Exit Sub
        Dim Pt(2) As Double
        Dim Text As New Entity.Text
        ' Identical to WriteLeftText except that the text goes 1.1 text heights to the right. For
        ' example, TextH 0.8 gives an x-shift of 0.88.
        Pt(0) = PtA(0) + 1.1 * TextH
        If Y > 0 Then
            Pt(1) = PtA(1) + 0.2
            Text.Alignment = Entity.Text.acAlignment.acAlignmentLeft
        Else
            Pt(1) = PtA(1) - 0.2
            Text.Alignment = Entity.Text.acAlignment.acAlignmentRight
        End If
        Text.Angle = 90 / 45 * Math.Atan(1)
        Text.InsertPt = Pt
        Text.TextString = CStr(Y)
        Text.Height = TextH
        List.Texts.Add(Text)
    End Sub

    Shared Sub WriteMidText(ByVal List As Entity.List, ByVal PtA() As Double, ByVal PtB() As Double, _
                        ByVal Y As Double, ByVal TextH As Double, Optional ByVal MoveX As Double = 0)

        If Y = 0 Then Exit Sub
        Dim Text As New Entity.Text
        Dim Pt() As Double
        ' The label starts from a point that PointAtLine derives from the two member ends with
        ' parameter -0.2.
        Pt = PointAtLine(-0.2, PtB, PtA)
        ' Positive values go on the RightPoint side and negative values on the LeftPoint side,
        ' each offset by half a text height.
        If Y > 0 Then
            Text.Alignment = Entity.Text.acAlignment.acAlignmentLeft
            Pt = RightPoint(PtA, Pt, 0.5 * TextH)
        Else
            Text.Alignment = Entity.Text.acAlignment.acAlignmentRight
            Pt = LeftPoint(PtA, Pt, 0.5 * TextH)
        End If
        Dim DX As Double = PtB(0) - PtA(0)
        Dim DY As Double = PtB(1) - PtA(1)
        Pt(0) = Pt(0) + MoveX
        ' When the member runs downward from PtA to PtB, the label is kept at least 1.0 below PtA.
        If PtB(1) < PtA(1) Then
            Pt(1) = Math.Min(Pt(1), PtA(1) - 1.0)
        End If
        ' Absolute values keep the angle between 0 and π/2. For example, DX = 3 with DY = 3 or DY
        ' = -3 both give π/4. The 1e-10 term avoids dividing by zero on a vertical member, which
        ' then gets an angle of almost π/2.
        Text.Angle = Math.Atan(Math.Abs(DY) / (Math.Abs(DX) + 1.0E-10))
        Text.InsertPt = Pt.Clone
        Text.TextString = CStr(Y)
        Text.Height = TextH
        List.Texts.Add(Text)
    End Sub

End Class
