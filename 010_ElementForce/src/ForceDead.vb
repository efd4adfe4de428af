Imports DataIO
Imports Maths.Array
Public Class ForceDead
    Public DXX As List(Of NodeDis)
    Public ArrDX() As Double
    Public FXX As List(Of Force)
    Public ArrFX() As Double
    Public EleF As List(Of Force)
    Public NodesDis As List(Of NodeDis)
    Public SuppR As List(Of SupportR)
    Public ArrayD() As Double
    Public GroupID() As Integer
    ''' <summary>
    ''' Runs one load case in a fixed order: it builds the nodal load vector, solves for the
    ''' displacements, then derives member end forces, support reactions and node displacements from
    ''' those displacements. MaxN is the node count, so the load vector holds 3 entries per node. If
    ''' the solver yields Nothing, the method returns early and EleF, SuppR and NodesDis keep their
    ''' earlier values.
    ''' </summary>
    Public Sub GetForce(ByVal MaxN As Integer, ByVal GK() As RowK, ByVal StageEles As List(Of Element2D),
                        ByVal Support As List(Of SupportR), ByVal Creep As Boolean, ByVal SupportDis As Boolean)
        If MaxN = 0 Then Return
        ' A load vector set before the call is reused as given. FXX is converted only when ArrFX
        ' is still Nothing, so a stale ArrFX is never rebuilt here.
        If ArrFX Is Nothing Then
            ArrFX = GetElementForceMtrix(FXX, MaxN)
        End If
        ArrayD = GeneralK.GetDisplace(GK, ArrFX)
        If ArrayD Is Nothing Then
            Return
        End If
        ' FXX is passed a second time here: entries with a matching element ID are subtracted from
        ' each member's displacement-derived end forces.
        EleF = GetEleNodeForce(ArrayD, StageEles, FXX, Creep)
        SuppR = SupportR.GetSupportR(ArrayD, Support)
        NodesDis = NodeDis.GetNodeDis(ArrayD)
    End Sub
    Public Property ForceID As Integer
    Public Property LoadType As String
    Public ReadOnly Property HeightLoadSTR As String
        Get
            ' Returns ForceID as a bare number string.
            Dim str As String = ForceID.ToString
            Return str
        End Get
    End Property
    Public Property FAIc As Double
    Default Public ReadOnly Property FK(ByVal HeightID As SystemData.LoadIDHeightWay) As Double
        Get
            ' Looks up a value in HeightID by this case's ForceID; nothing else in the result
            ' depends on the case's own fields.
            Return HeightID.YQ(ForceID)
        End Get
    End Property
    Public ReadOnly Property fK_(ByVal HeightID As SystemData.LoadIDHeightWay) As Double
        Get
            Return HeightID.YQ_(ForceID)
        End Get
    End Property
    ''' <summary>
    ''' Combines two results into a new one. If both are Nothing the result is Nothing. If only one
    ''' is present the result is that one's Copy, so the caller never receives a shared reference.
    ''' Only ArrayD, NodesDis, EleF and SuppR are combined; ForceID, LoadType, FXX and ArrFX stay at
    ''' their defaults.
    ''' </summary>
    Public Shared Function AddForce(ByVal RI As ForceDead, ByVal RJ As ForceDead) As ForceDead
        Dim R As New ForceDead
        If RI Is Nothing And RJ Is Nothing Then
            Return Nothing
        End If
        If RI IsNot Nothing And RJ Is Nothing Then
            R = RI.Copy
            Return R
        End If
        If RI Is Nothing And RJ IsNot Nothing Then
            R = RJ.Copy
            Return R
        End If

        R.ArrayD = AddArray(RI.ArrayD, RJ.ArrayD)
        R.NodesDis = NodeDis.Add(RI.NodesDis, RJ.NodesDis)
        R.EleF = AddForce(RI.EleF, RJ.EleF)

        R.SuppR = SupportR.AddSupports(RI.SuppR, RJ.SuppR)
        Return R
    End Function
    ''' <summary>
    ''' Builds a new list of new Force objects and copies each field by assignment. Fij, R and RT
    ''' are assigned rather than cloned in this method. A Nothing input returns Nothing, not an
    ''' empty list.
    ''' </summary>
    Public Shared Function Copy(ByVal EF As List(Of Force)) As List(Of Force)
        Dim EleF2 As New List(Of Force)
        Dim E As Force
        If EF Is Nothing Then Return Nothing
        For I = 0 To EF.Count - 1
            E = New Force
            E.EleID = EF(I).EleID
            E.NI = EF(I).NI
            E.NJ = EF(I).NJ
            E.R = EF(I).R
            E.RT = EF(I).RT
            E.Fij = EF(I).Fij
            EleF2.Add(E)
        Next
        Return EleF2
    End Function
    ''' <summary>
    ''' NodesDis is rebuilt from the cloned displacement array rather than copied. SuppR is always a
    ''' new list, empty when the source has none, and each support is duplicated through its own
    ''' Copy. FXX, ArrFX and ForceID are not carried over.
    ''' </summary>
    Public Function Copy() As ForceDead
        Dim R As New ForceDead
        If Me.ArrayD IsNot Nothing Then
            R.ArrayD = Me.ArrayD.Clone
            R.NodesDis = NodeDis.GetNodeDis(R.ArrayD)
        End If
        If Me.EleF IsNot Nothing Then R.EleF = ForceDead.Copy(Me.EleF)
        R.SuppR = New List(Of SupportR)
        If Me.SuppR Is Nothing = False Then
            For I = 0 To Me.SuppR.Count - 1
                R.SuppR.Add(Me.SuppR(I).Copy)
            Next
        End If

        Return R
    End Function
    ''' <summary>
    ''' Adds two vectors of possibly different lengths. The result takes the longer length, and the
    ''' shorter one acts as if padded with zeros. For example, with 3 and 5 entries, DR is extended
    ''' to 5 entries and entries 3 and 4 take DJ's values unchanged. ReDim Preserve on the ByVal
    ''' parameters rebinds only the local variables, so the caller's arrays keep their size.
    ''' </summary>
    Public Shared Function AddArray(ByVal Di() As Double, ByVal DJ() As Double) As Double()
        If Di Is Nothing And DJ Is Nothing Then
            Return Nothing
        End If
        Dim DR() As Double
        If Di IsNot Nothing And DJ Is Nothing Then
            DR = Di.Clone
            Return DR
        End If
        If Di Is Nothing And DJ IsNot Nothing Then
            DR = DJ.Clone
            Return DR
        End If
        DR = Di.Clone
        Dim I As Integer
        Dim Length As Integer = Math.Max(UBound(Di), UBound(DJ))
        ReDim Preserve DR(Length)
        ReDim Preserve Di(Length)
        ReDim Preserve DJ(Length)
        For I = 0 To UBound(DJ)
            DR(I) += DJ(I)
        Next

        Return DR
    End Function
    ''' <summary>
    ''' For each staged element, it computes end forces from the displacements, then subtracts every
    ''' OutForce entry with the same EleID. If several entries share that ID, all of them are
    ''' subtracted in turn. NI, NJ, R and RT are taken from the element itself.
    ''' </summary>
    Public Shared Function GetEleNodeForce(ByVal Dis() As Double, ByVal StageEles As List(Of Element2D),
                                           ByVal OutForce As List(Of Force),
                                           ByVal Creep As Boolean) As List(Of Force)
        If Dis Is Nothing Then Return Nothing
        Dim MaxID As Integer = GetMaxID(StageEles)

        Dim EleF As New List(Of Force)
        Dim I As Integer, K As Integer, ID As Integer
        Dim Fz As Force
        For I = 0 To StageEles.Count - 1
            ID = StageEles(I).ID
            Fz = New Force
            Fz.EleID = ID
            Fz.NI = StageEles(I).NI
            Fz.NJ = StageEles(I).NJ
            Fz.Fij = GetElementForce(StageEles(I), Dis, Creep)
            Fz.R = StageEles(I).R6
            Fz.RT = StageEles(I).RT6
            If OutForce Is Nothing = False Then
                For K = 0 To OutForce.Count - 1
                    With OutForce(K)
                        If .EleID = Fz.EleID And OutForce(K).Fij Is Nothing = False Then
                            Fz.Fij = Maths.Matrix.Substract(Fz.Fij, OutForce(K).Fij)
                        End If
                    End With
                Next
            End If

            EleF.Add(Fz)
        Next
        Return EleF
    End Function
    ''' <summary>
    ''' Scatters every element's end forces into a global vector of 3 entries per node. Elements
    ''' whose Fij is Nothing contribute nothing. A Nothing list or a zero MaxId returns Nothing.
    ''' </summary>
    Public Shared Function GetElementForceMtrix(ByVal EleF As List(Of Force), ByVal MaxId As Integer) As Double()
        If EleF Is Nothing Or MaxId = 0 Then Return Nothing
        Dim F(3 * MaxId - 1) As Double
        Dim I As Integer
        For I = 0 To EleF.Count - 1
            If EleF(I).Fij IsNot Nothing Then
                GetNodeForce(EleF(I), F)
            End If
        Next
        Return F
    End Function
    ''' <summary>
    ''' Q(0..2) is added at node NI's three entries and Q(3..5) at node NJ's, with nodes counted
    ''' from 1. For example, NI=2 and NJ=5 give start indices 3 and 12. An entry pair is skipped
    ''' whenever either index falls beyond the vector, so out-of-range nodes drop silently. Fij is
    ''' cloned before the multiply, so the Force keeps its original values.
    ''' </summary>
    Public Shared Sub GetNodeForce(ByVal EleF As Force, ByRef F() As Double)
        If EleF.RT Is Nothing Then
            Return
        End If
        If F Is Nothing Then Return
        Dim Q() As Double = EleF.Fij.Clone
        Q = Maths.Matrix.Multip(EleF.RT, Q)
        Dim I, I0, J0 As Integer
        I0 = 3 * (EleF.NI - 1)
        J0 = 3 * (EleF.NJ - 1)
        For I = 0 To 2
            If I0 + I <= UBound(F) And J0 + I <= UBound(F) Then
                F(I0 + I) += Q(I)
                F(J0 + I) += Q(I + 3)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Combines both lists element by element, adding the FJ forces.
    ''' </summary>
    Public Shared Function AddForce(ByVal FI As List(Of Force), ByVal FJ As List(Of Force)) As List(Of Force)
        Dim F As ForceDead.GetMatrix
        F = AddressOf Maths.Matrix.Add
        Return GetTwoForce(FI, FJ, F)
    End Function
    ''' <summary>
    ''' Same as AddForce, but FJ's forces are subtracted, giving FI minus FJ per element.
    ''' </summary>
    Public Shared Function SubstractForce(ByVal FI As List(Of Force), ByVal FJ As List(Of Force)) As List(Of Force)
        Dim F As New GetMatrix(AddressOf Maths.Matrix.Substract)
        Return GetTwoForce(FI, FJ, F)
    End Function
    ''' <summary>
    ''' Gathers the IDs of both lists into one array and passes it through RejectSame. It then
    ''' builds one Force per entry, starting from a zero 6-vector. FI matches are always added,
    ''' while FJ matches go through GetMatrx. NI and NJ come from the last matching entry, with FJ
    ''' taking precedence. R and RT are left unset. If both lists are Nothing or empty, the result
    ''' is Nothing.
    ''' </summary>
    Public Shared Function GetTwoForce(ByVal FI As List(Of Force), ByVal FJ As List(Of Force),
                                       ByVal GetMatrx As GetMatrix) As List(Of Force)
        Dim FR As List(Of Force)
        Dim I, J, K As Integer, E As Force
        Dim EleID() As Integer
        Dim ICount As Integer, Count As Integer
        If FI IsNot Nothing Then
            ICount = FI.Count - 1
            ReDim Preserve EleID(ICount)
            For I = 0 To FI.Count - 1
                EleID(Count) = FI(I).EleID
                Count += 1
            Next
        End If
        If FJ IsNot Nothing Then
            Dim JCount As Integer = FJ.Count - 1
            ' The array is oversized when FI is Nothing, because ICount then stays 0. For example,
            ' FJ with 2 entries gives 3 slots, and the trim below cuts it back to Count entries.
            ReDim Preserve EleID(ICount + JCount + 1)
            For I = 0 To FJ.Count - 1
                EleID(Count) = FJ(I).EleID
                Count += 1
            Next
        End If
        If Count > 0 Then
            ReDim Preserve EleID(Count - 1)
            EleID = RejectSame(EleID)
        Else
            Return Nothing
        End If
        FR = New List(Of Force)
        For K = 0 To UBound(EleID)
            E = New Force
            E.EleID = EleID(K)
            E.Fij = New Double(5) {}
            If FI IsNot Nothing Then
                For J = 0 To FI.Count - 1
                    If FI(J).EleID = EleID(K) And FI(J).Fij Is Nothing = False Then
                        E.Fij = Maths.Matrix.Add(E.Fij, FI(J).Fij)
                        E.NI = FI(J).NI
                        E.NJ = FI(J).NJ
                    End If
                Next
            End If
            If FJ IsNot Nothing Then
                For J = 0 To FJ.Count - 1
                    If FJ(J).EleID = EleID(K) And FJ(J).Fij Is Nothing = False Then
                        E.Fij = GetMatrx(E.Fij, FJ(J).Fij)
                        E.NI = FJ(J).NI
                        E.NJ = FJ(J).NJ
                    End If
                Next
            End If
            FR.Add(E)
        Next
        Return FR
    End Function
    ''' <summary>
    ''' Same ID gathering as GetTwoForce, but with scaled terms: each entry becomes Ki times FI's
    ''' forces plus Kj times FJ's. For example, with Ki=1.2, Kj=1.4, FI 10 and FJ 5, the result is
    ''' 12+7=19.
    ''' </summary>
    Public Shared Function AddForce(ByVal FI As List(Of Force), ByVal Ki As Double,
                                    ByVal FJ As List(Of Force), ByVal Kj As Double) As List(Of Force)
        Dim FR As List(Of Force)
        Dim I, J, K As Integer, E As Force
        Dim EleID() As Integer
        Dim ICount As Integer, Count As Integer
        If FI IsNot Nothing Then
            ICount = FI.Count - 1
            ReDim Preserve EleID(ICount)
            For I = 0 To FI.Count - 1
                EleID(Count) = FI(I).EleID
                Count += 1
            Next
        End If
        If FJ IsNot Nothing Then
            Dim JCount As Integer = FJ.Count - 1
            ReDim Preserve EleID(ICount + JCount + 1)
            For I = 0 To FJ.Count - 1
                EleID(Count) = FJ(I).EleID
                Count += 1
            Next
        End If
        If Count > 0 Then
            ReDim Preserve EleID(Count - 1)
            EleID = RejectSame(EleID)
        Else
            Return Nothing
        End If
        FR = New List(Of Force)
        For K = 0 To UBound(EleID)
            E = New Force
            E.EleID = EleID(K)
            E.Fij = New Double(5) {}
            If FI IsNot Nothing Then
                For J = 0 To FI.Count - 1
                    If FI(J).EleID = EleID(K) And FI(J).Fij Is Nothing = False Then
                        For I = 0 To 5
                            E.Fij(I) += FI(J).Fij(I) * Ki
                        Next
                        E.NI = FI(J).NI
                        E.NJ = FI(J).NJ
                    End If
                Next
            End If
            If FJ IsNot Nothing Then
                For J = 0 To FJ.Count - 1
                    If FJ(J).EleID = EleID(K) And FJ(J).Fij Is Nothing = False Then
                        For I = 0 To 5
                            E.Fij(I) += FJ(J).Fij(I) * Kj
                            E.NI = FJ(J).NI
                            E.NJ = FJ(J).NJ
                        Next
                    End If
                Next
            End If
            FR.Add(E)
        Next
        Return FR
    End Function
    ''' <summary>
    ''' Picks the six displacements of nodes NI and NJ from the global vector, transforms them with
    ''' R6, then multiplies by KFe when Creep is set, otherwise by Ke. For example, NI=1 and NJ=3
    ''' read Dis(0..2) and Dis(6..8). No range check is made, so Dis must cover both nodes.
    ''' </summary>
    Public Shared Function GetElementForce(ByVal Element As Element2D,
                                           ByVal Dis() As Double, ByVal Creep As Boolean) As Double()
        If Dis Is Nothing Then Return Nothing
        Dim R(,) As Double = Element.R6
        Dim I, I0, J0 As Integer
        I0 = 3 * (Element.NI - 1)
        J0 = 3 * (Element.NJ - 1)
        Dim Q(5) As Double
        For I = 0 To 2
            Q(I) = Dis(I0 + I)
            Q(I + 3) = Dis(J0 + I)
        Next
        Q = Maths.Matrix.Multip(R, Q)
        Dim F() As Double
        If Creep Then
            F = Maths.Matrix.Multip(Element.KFe, Q)
        Else
            F = Maths.Matrix.Multip(Element.Ke, Q)
        End If
        Return F
    End Function
    ''' <summary>
    ''' Returns the largest element ID, or 0 for an empty list.
    ''' </summary>
    Friend Shared Function GetMaxID(ByVal Eles As List(Of Element2D)) As Integer
        Dim I As Integer
        Dim ID As Integer
        For I = 0 To Eles.Count - 1
            ID = Math.Max(ID, Eles(I).ID)
        Next
        Return ID
    End Function
    ''' <summary>
    ''' The combining step GetTwoForce applies to FJ's force vectors; Maths.Matrix.Add and Substract
    ''' are the targets bound here.
    ''' </summary>
    Delegate Function GetMatrix(ByVal IFij() As Double, ByVal JFij() As Double) As Double()
    ''' <summary>
    ''' Writes one line per force: NI, NJ, then the six Fij values, each preceded by six spaces.
    ''' EleID is not written. File number 1 is opened for Output, which replaces any existing file,
    ''' and every Fij must hold at least six values.
    ''' </summary>
    Public Shared Sub PrintForce(ByVal EleF As List(Of Force), ByVal fName As String)
        FileOpen(1, fName, OpenMode.Output)
        Try
        Dim I As Integer
        Dim S As String
        For I = 0 To EleF.Count - 1
            S = ""
            S &= Space(6) & EleF(I).NI & Space(6) & EleF(I).NJ &
                Space(6) & EleF(I).Fij(0) &
                Space(6) & EleF(I).Fij(1) &
                Space(6) & EleF(I).Fij(2) &
                Space(6) & EleF(I).Fij(3) &
                Space(6) & EleF(I).Fij(4) &
                Space(6) & EleF(I).Fij(5)
            PrintLine(1, S)
        Next
        Finally
        FileClose({1})
        End Try
    End Sub
    ''' <summary>
    ''' Returns a new list holding the same Force objects, sorted by ascending EleID through
    ''' pairwise swaps. The input list keeps its order, and an empty input gives an empty list.
    ''' </summary>
    Public Shared Function OrderEleForce(ByVal EleF As List(Of Force))
        Dim EleF2 As New List(Of Force)
        Dim E(EleF.Count - 1) As Force
        Dim I, J As Integer
        Dim ETemp As Force
        For I = 0 To EleF.Count - 1
            E(I) = EleF(I)
        Next
        For I = 0 To UBound(E) - 1
            For J = I + 1 To UBound(E)
                If E(J).EleID < E(I).EleID Then
                    ETemp = E(J)
                    E(J) = E(I)
                    E(I) = ETemp
                End If
            Next
        Next
        For I = 0 To UBound(E)
            EleF2.Add(E(I))
        Next
        Return EleF2
    End Function
End Class
