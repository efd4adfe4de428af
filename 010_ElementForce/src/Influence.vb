Imports Maths
Imports Maths.Matrix

Public Class Influence

    ''' <summary>
    ''' Keeps references to the model data and the support list; GetInfluence later writes reaction
    ''' lines into the INF arrays of these same SupportR objects, so callers read the results from
    ''' the list they passed in.
    ''' </summary>
    Public Sub New(Ele As DataElement, Supports As List(Of SupportR))
        Me.Ele = Ele
        Me.Supports = Supports
    End Sub

    Private Ele As DataElement
    Public Supports As List(Of SupportR)

    Private _Max As Double

    ''' <summary>
    ''' Largest spacing between load positions used by GetXi; any stored value below 0.5, including
    ''' the default zero, reads back as 1.0, so setting 0.2 gives a spacing of 1.0 while 2.5 is
    ''' kept.
    ''' </summary>
    Property MaxD As Double
        Get
            Dim t As Double = _Max
            If t < 0.5 Then
                t = 1.0
            End If
            Return t
        End Get
        Set(value As Double)
            _Max = value
        End Set
    End Property

    ''' <summary>
    ''' DIS gets one entry per node, with one line per DOF; EleF gets three I-end lines and three
    ''' J-end lines per element, in the same order as Ele.Eles.
    ''' </summary>
    Public DIS() As NodeDis
    Public EleF() As InfF

    ''' <summary>
    ''' Builds the load positions and sizes every line, then solves displacements for each position
    ''' and derives node, element and support values from them, then patches deck elements and
    ''' inserts zero crossings. If GK or the node data is missing it returns early and leaves
    ''' earlier results in place.
    ''' </summary>
    Public Sub GetInfluence(GK() As RowK)
        If GK Is Nothing Then Return
        If Ele.Nodes Is Nothing OrElse Ele.Nodes.NodePt Is Nothing Then
            Return
        End If

        Dim Xi() As Double = GetXi()
        ReDim DIS(Ele.Nodes.NodePt.Count - 1)
        ' N is the last index, so every line gets N+1 points, one per load position.
        Dim N As Integer = UBound(Xi)
        Initial_Inf(N)
        ' M sizes the load vector, so GK must have one row per DOF, three per node.
        Dim M As Integer = UBound(GK)
        Dim DDis() As Double
        Dim FixedForce() As Double = Nothing
        Dim F As Force = Nothing
        Dim ForceI() As Double

        Dim p As Integer
        Dim LI As Integer

        For i As Integer = 0 To UBound(Xi)
            Dim x0 As Double = Xi(i)
            Dim DisO() As Double = Nothing

            'Get Dis
            GetUnitLoad(M, x0, F, DisO)
            DDis = GeneralK.GetDisplace(GK, DisO)

            For j As Integer = 0 To UBound(DIS)
                DIS(j).NodeID = j + 1
                ' Node j's three DOFs start at 3*(NodeID-1); node ID 4 gives p = 9 and reads
                ' DDis(9..11).
                p = 3 * (DIS(j).NodeID - 1)
                For k = 0 To 2
                    DIS(j).INF(k).Xi(i) = x0
                    DIS(j).INF(k).Yi(i) = DDis(p + k)
                Next
            Next

            For j As Integer = 0 To UBound(EleF)
                FixedForce = Nothing
                ' Only the element holding the load inside its span gets fixed-end forces, which
                ' GetElementForce subtracts; Clone leaves F.Fij itself unchanged.
                If F.Fij IsNot Nothing And F.EleID = Ele.Eles(j).ID Then
                    FixedForce = F.Fij.Clone
                End If

                ForceI = GetElementForce(Ele.Eles(j), DDis, FixedForce)

                For k = 0 To 2
                    EleF(j).INFi(k).Xi(i) = x0
                    EleF(j).INFj(k).Xi(i) = x0
                    ' The first three results are the I-end forces and the last three the J-end
                    ' forces.
                    EleF(j).INFi(k).Yi(i) = ForceI(k)
                    EleF(j).INFj(k).Yi(i) = ForceI(k + 3)
                Next
            Next

            'Spring
            If Supports IsNot Nothing Then
                For j As Integer = 0 To Supports.Count - 1
                    ' LI is the support node's first DOF; each reaction is minus the spring matrix
                    ' row times the node's three displacements, summed with -= into values that
                    ' Initial_Inf starts at zero.
                    LI = 3 * (Supports(j).NodeID - 1)
                    For k As Integer = 0 To 2
                        With Supports(j)
                            ' Disabled directions keep zero X and Y at every position.
                            If .Enabled(k) Then
                                .INF(k).Xi(i) = x0
                                For l As Integer = 0 To 2
                                    .INF(k).Yi(i) -= .K(k, l) * DDis(LI + l)
                                Next
                            End If
                        End With
                    Next
                Next
            End If
        Next


        'CorrectSlabBeam
        For j As Integer = 0 To UBound(EleF)
            ' For elements of type 桥面单元, AdjustINF adds a point 0.005 inside each end: after PtI
            ' on the I-end lines and before PtJ on the J-end lines.
            If Ele.Eles(j).Type = ElementType.桥面单元 Then
                Dim l0 As Double
                l0 = Ele.Eles(j).PtI(0)
                AdjustINF(EleF(j).INFi, l0, 0.005)
                l0 = Ele.Eles(j).PtJ(0)
                AdjustINF(EleF(j).INFj, l0, -0.005)
            End If
        Next

        ' Runs after the deck patch, so crossings next to the added points are found too.
        AddPointsZeroY()
    End Sub

    ''' <summary>
    ''' Inserts zero crossings into each line, then puts the three lines of each group onto one
    ''' shared X grid so they have equal length.
    ''' </summary>
    Private Sub AddPointsZeroY()
        For i As Integer = 0 To UBound(EleF)
            For k As Integer = 0 To 2
                EleF(i).INFi(k) = AddPtAtZeroY(EleF(i).INFi(k))
                EleF(i).INFj(k) = AddPtAtZeroY(EleF(i).INFj(k))
            Next
            OrderXi(EleF(i).INFi)
            OrderXi(EleF(i).INFj)
        Next
        For i As Integer = 0 To UBound(DIS)
            For k As Integer = 0 To 2
                DIS(i).INF(k) = AddPtAtZeroY(DIS(i).INF(k))
            Next
            OrderXi(DIS(i).INF)
        Next
    End Sub

    ''' <summary>
    ''' Gathers the X values of all three lines, merges values within 0.001 of each other, sorts
    ''' them ascending, and resamples each line on that grid.
    ''' </summary>
    Private Sub OrderXi(ByRef INF() As Fx)
        Dim v() As Double
        Dim i, j, k As Integer

        ' The sum of the three upper bounds plus 3 is the total point count.
        ReDim v((UBound(INF(0).Xi) + UBound(INF(1).Xi) + UBound(INF(2).Xi) + 3))
        For i = 0 To 2
            For j = 0 To UBound(INF(i).Xi)
                v(k) = INF(i).Xi(j)
                k += 1
            Next
        Next
        ReDim Preserve v(k - 1)
        v = Maths.Array.RejectSame(v, 0.001)

        Maths.Array.MintoMax(v)
        For i = 0 To 2
            INF(i) = OrderXi(INF(i), v)
        Next
    End Sub

    ''' <summary>
    ''' Magnitudes under 1e-10 are set to exactly 0, so rounding noise does not appear as tiny
    ''' signed values.
    ''' </summary>
    Private Function OrderXi(Fx As Fx, Xi() As Double) As Fx
        Dim r As New Fx
        r.Xi = Xi.Clone
        ReDim r.Yi(UBound(Xi))
        For i As Integer = 0 To UBound(Xi)
            r.Yi(i) = Fx.GetMidY(Xi(i))
            If Math.Abs(r.Yi(i)) < 0.0000000001 Then
                r.Yi(i) = 0
            End If
        Next
        Return r
    End Function

    ''' <summary>
    ''' Copies the points in order and, between neighbours of opposite sign that are both larger
    ''' than 1e-9, inserts a point at the linear zero. Example: (0, 2) and (4, -2) gives x = 0 +
    ''' 2/4*4 = 2. The output has room for 200 inserted points.
    ''' </summary>
    Public Shared Function AddPtAtZeroY(Fx As Fx) As Fx
        Dim r As New Fx
        ReDim r.Xi(UBound(Fx.Xi) + 200)
        ReDim r.Yi(UBound(Fx.Xi) + 200)

        Dim p As Integer
        Dim x1, x2, y1, y2 As Double
        For i As Integer = 0 To UBound(Fx.Xi) - 1
            x1 = Fx.Xi(i)
            x2 = Fx.Xi(i + 1)
            y1 = Fx.Yi(i)
            y2 = Fx.Yi(i + 1)

            r.Xi(p) = x1
            r.Yi(p) = y1
            p += 1
            If Math.Sign(y1) <> Math.Sign(y2) And Math.Abs(y1) > 0.000000001 And Math.Abs(y2) > 0.000000001 Then
                ' The tiny addend guards the division.
                r.Xi(p) = x1 + (y1 / (y1 - y2 + 0.00000000000000000001)) * (x2 - x1)
                r.Yi(p) = 0
                p += 1
            End If
        Next
        ' The loop writes only the left end of each segment, so the last point is appended here.
        r.Xi(p) = Fx.Xi(UBound(Fx.Xi))
        r.Yi(p) = Fx.Yi(UBound(Fx.Xi))
        p += 1

        ReDim Preserve r.Xi(p - 1)
        ReDim Preserve r.Yi(p - 1)

        Return r
    End Function

    Private Sub AdjustINF(ByRef INF() As Fx, xf As Double, xd As Double)
        Dim v As New Fx
        For i As Integer = 0 To 2
            v.Xi = INF(i).Xi.Clone
            v.Yi = INF(i).Yi.Clone
            ReDim Preserve v.Xi(UBound(v.Xi) + 1)
            ReDim Preserve v.Yi(UBound(v.Xi))
            v.Xi(UBound(v.Xi)) = xf + xd
            If i = 1 Then
                v.Yi(UBound(v.Xi)) = INF(i).GetMidY(xf - xd) + 1000
            Else
                v.Yi(UBound(v.Xi)) = INF(i).GetMidY(xf)
            End If
            v.OrderXi()
            INF(i).Xi = v.Xi.Clone
            INF(i).Yi = v.Yi.Clone
        Next
    End Sub

    ''' <summary>
    ''' DIS must already be sized, as GetInfluence does before calling this. Every line gets N+1
    ''' zeroed points, and element entries copy ID and end nodes from Ele.Eles in order.
    ''' </summary>
    Private Sub Initial_Inf(N As Integer)
        Dim i, j As Integer
        For i = 0 To DIS.Length - 1
            DIS(i) = New NodeDis
            ReDim DIS(i).INF(2)
            For j = 0 To 2
                DIS(i).INF(j) = New Fx
                ReDim DIS(i).INF(j).Xi(N)
                ReDim DIS(i).INF(j).Yi(N)
            Next
        Next

        ReDim EleF(Ele.Eles.Count - 1)
        For i = 0 To UBound(EleF)
            EleF(i) = New InfF
            EleF(i).EleID = Ele.Eles(i).ID
            EleF(i).NI = Ele.Eles(i).NI
            EleF(i).NJ = Ele.Eles(i).NJ
            ReDim EleF(i).INFi(2)
            ReDim EleF(i).INFj(2)
            For j = 0 To 2
                EleF(i).INFi(j) = New Fx
                EleF(i).INFj(j) = New Fx
                ReDim EleF(i).INFi(j).Xi(N)
                ReDim EleF(i).INFi(j).Yi(N)
                ReDim EleF(i).INFj(j).Xi(N)
                ReDim EleF(i).INFj(j).Yi(N)
            Next
        Next

        If Not Supports Is Nothing Then
            For i = 0 To Supports.Count - 1
                ReDim Supports(i).INF(2)
                For j = 0 To 2
                    Supports(i).INF(j) = New Fx
                    ReDim Supports(i).INF(j).Xi(N)
                    ReDim Supports(i).INF(j).Yi(N)
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects the six global end displacements, transforms them with R6, and multiplies by Ke to
    ''' get six end forces, then subtracts OutFij when it is given. Node IDs are 1-based, so NI = 2
    ''' reads Dis(3..5).
    ''' </summary>
    Public Shared Function GetElementForce(Element As Element2D, Dis() As Double, OutFij() As Double) As Double()
        Dim Rt(,) As Double = Nothing
        Dim Res() As Double
        Dim R() As Double
        Dim I As Integer
        Dim p, q As Integer

        Rt = Element.R6
        p = 3 * (Element.NI - 1)
        q = 3 * (Element.NJ - 1)
        ReDim R(5)
        For I = 0 To 2
            R(I) = Dis(p + I)
            R(I + 3) = Dis(q + I)
        Next


        R = Multip(Rt, R)

        Res = Multip(Element.Ke, R)

        If Not OutFij Is Nothing Then
            For I = 0 To 5
                Res(I) -= OutFij(I)
            Next
        End If

        Return Res
    End Function

    ''' <summary>
    ''' Fills the load vector for a load at x0 on the beam elements, using the first element that
    ''' matches. Within 0.001 of an element end, -1000 goes straight into that node's second DOF and
    ''' F is cleared. Inside a span, the nodal loads come from GetPYForce2D and GetNodeForce, and F
    ''' keeps that element's data for the fixed-end correction.
    ''' </summary>
    Private Sub GetUnitLoad(n As Integer, x0 As Double, ByRef F As Force, ByRef DisO() As Double)
        Dim Ele As List(Of Element2D) = DataElement.GetBeamElement(Me.Ele.Eles)
        Dim XI() As Double
        ReDim DisO(n)
        For k As Integer = 0 To Ele.Count - 1
            Dim X As Double = Ele(k).PtI(0)
            Dim Y As Double = Ele(k).PtJ(0)
            Dim I As Integer = Ele(k).NI
            Dim J_ As Integer = Ele(k).NJ

            If Math.Abs(x0 - X) < 0.001 Then
                Dim PI As Integer = 3 * (I - 1) + 1
                DisO(PI) = -1000
                F = Nothing
                Exit For
            ElseIf Math.Abs(x0 - Y) < 0.001 Then
                Dim PI As Integer = 3 * (J_ - 1) + 1
                DisO(PI) = -1000
                F = Nothing
                Exit For
            ElseIf x0 > X And x0 < Y Then
                F.EleID = Ele(k).ID
                F.NI = Ele(k).NI
                F.NJ = Ele(k).NJ
                F.R = Ele(k).R6
                F.RT = Ele(k).RT6
                ' The position is given relative to the element start, with Y - X as the element
                ' length.
                XI = EquivalentForce.GetPYForce2D(-1000, x0 - X, Y - X)
                F.Fij = Multip(F.R, XI)
                ForceDead.GetNodeForce(F, DisO)
                Exit For
            End If
        Next
        ' EleID 0 means no span match set F, so it is cleared.
        If F.EleID = 0 Then
            F = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Starts from the beam X coordinates, fills each gap wider than MaxD with spread points,
    ''' merges points closer than 0.1 to each other, and sorts the result.
    ''' </summary>
    Private Function GetXi() As Double()
        Dim Xi() As Double = DataElement.GetBeamXi(Ele.Eles)
        Dim Xi0() As Double

        Dim Xi_() As Double
        Dim p1 As Double
        Dim p2 As Double

        Xi_ = Xi.Clone
        For j As Integer = 0 To UBound(Xi) - 1
            p1 = Xi(j)
            p2 = Xi(j + 1)
            If p2 - p1 > MaxD Then
                Xi0 = GetSpreadXi(p1, p2, MaxD)
                Xi_ = Maths.Array.AddArray(Xi_, Xi0)
            End If
        Next

        Xi_ = Maths.Array.RejectSame(Xi_, 0.1)
        Maths.Array.MintoMax(Xi_)

        Return Xi_
    End Function

    ''' <summary>
    ''' Splits length L into spaces based on d0 and converts them to absolute positions starting at
    ''' p1.
    ''' </summary>
    Private Function GetSpreadXi(p1 As Double, p2 As Double, d0 As Double) As Double()
        Dim L As Double = p2 - p1
        Dim SP() As Double
        Dim Xi() As Double
        SP = Entity.GetSpread.GetAverageSpace(L, d0, 0)
        Xi = Entity.GetSpread.GetXiFromSpace(p1, SP, False, False)
        Return Xi
    End Function


End Class
