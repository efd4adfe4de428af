Imports Maths

''' <summary>
''' Holds one elastic support at a node: a 3x3 stiffness K, per-direction Enabled flags, and the
''' support's displacements and release forces. Its shared functions build supports from
''' SupportData, merge them across stages, add their stiffness into the global rows and recover
''' forces from node displacements.
''' </summary>
Public Class SupportR

    Public SupportID As String
    ''' <summary>
    ''' Indexes 0 to 2 are the node's three degrees of freedom. Every routine here skips a direction
    ''' whose flag is False.
    ''' </summary>
    Public Enabled(2) As Boolean
    ''' <summary>
    ''' NodeID is one-based: its global degrees of freedom are 3*(NodeID-1)+0..2, so node 4 maps to
    ''' entries 9, 10 and 11.
    ''' </summary>
    Public NodeID As Integer
    Public Type() As String
    ''' <summary>
    ''' 弹性支座的刚度系数矩阵，均以弹簧的释放力与释放位移作为计算器，不分X，Y方向
    ''' 因此，必须事先将弹簧支座的原有坐标系转换为整体坐标系，即沿X，Y方向计算
    ''' </summary>
    ''' <remarks></remarks>
    Public K(,) As Double
    ''' <summary>
    ''' 支座位移
    ''' </summary>
    ''' <remarks></remarks>
    Public Dis() As Double
    ''' <summary>
    ''' 最后的支座释放力
    ''' </summary>
    ''' <remarks></remarks>
    Public Force() As Double
    ''' <summary>
    '''所有力工况下的最大力
    '''</summary>
    '''<remarks></remarks>
    Public MaxForce() As Double
    ''' <summary>
    '''所有力工况下的最小力
    '''</summary>
    '''<remarks></remarks>
    Public MinForce() As Double

    ''' <summary>
    '''所有力工况下的最大位移
    '''</summary>
    '''<remarks></remarks>
    Public Displace() As Double
    ''' <summary>
    ''' 所有工况下刚度系数的最大值
    ''' </summary>
    ''' <remarks></remarks>
    Public MaxK As Double
    ''' <summary>
    ''' 所有工况下刚度系数的最小值
    ''' </summary>
    ''' <remarks></remarks>
    Public MinK As Double

    Public INF() As Fx
    Public Pt() As Double
    Dim Rw As SupportData
    ''' <summary>
    ''' Takes K, Type and Pt from the data and leaves Dis and Force unallocated. GetSupportR(SpData)
    ''' sets Enabled afterwards from the diagonal of K.
    ''' </summary>
    Public Sub New(ByVal Data As SupportData)
        Rw = Data

        NodeID = Data.NodeID
        K = Data.K
        Type = Data.Type

        Pt = Data.Pt

    End Sub

    ''' <summary>
    ''' Allocates three-slot arrays, which Copy and the GetSupportR overloads rely on before they
    ''' write per-direction values.
    ''' </summary>
    Public Sub New()

        ReDim Dis(2), Force(2)
        ReDim Type(2), Enabled(2)

    End Sub

    ''' <summary>
    ''' Returns Nothing for Nothing, otherwise a new list of per-element copies in the same order.
    ''' </summary>
    Shared Function Copy(ByVal SP As List(Of SupportR)) As List(Of SupportR)

        If SP Is Nothing Then Return Nothing
        Dim SN As New List(Of SupportR)
        For i As Integer = 0 To SP.Count - 1
            SN.Add(SP(i).Copy)
        Next


        Return SN
    End Function

    ''' <summary>
    ''' Clones K, Type, Force and Enabled but passes Pt by reference. Dis comes back as the zeroed
    ''' array from the parameterless constructor, so displacements are not carried over.
    ''' </summary>
    Public Function Copy() As SupportR

        Dim S As New SupportR
        If Me.K IsNot Nothing Then S.K = Me.K.Clone
        S.Type = Me.Type.Clone
        If Me.Force IsNot Nothing Then S.Force = Me.Force.Clone
        S.NodeID = NodeID
        S.Pt = Pt
        S.Enabled = Enabled.Clone
        Return S

    End Function

    ''' <summary>
    ''' Returns a copy of each stage support and adds the Force and Dis of every earlier support at
    ''' the same node, but only in directions enabled on the stage support. Example: stage
    ''' Force(1)=2 and earlier Force(1)=3 at node 5 give 5. Because Copy zeroes Dis, the result's
    ''' Dis is the sum from ForSupp alone. Earlier supports whose node has no stage support are left
    ''' out.
    ''' </summary>
    Shared Function AddSupports(ByVal StageSupp As List(Of SupportR), _
                                ByVal ForSupp As List(Of SupportR)) As List(Of SupportR)

        If StageSupp Is Nothing Then Return Nothing
        Dim Reslt As New List(Of SupportR)
        If StageSupp Is Nothing Then GoTo AddEND
        For i As Integer = 0 To StageSupp.Count - 1
            Dim S As SupportR = StageSupp(i).Copy
            If ForSupp Is Nothing Then GoTo AddtoR
            For ii As Integer = 0 To ForSupp.Count - 1
                If ForSupp(ii).NodeID <> S.NodeID Then GoTo AddEND2
                For j As Integer = 0 To 2
                    If S.Enabled(j) = False Then GoTo AddEND1
                    S.Force(j) += ForSupp(ii).Force(j)
                    S.Dis(j) += ForSupp(ii).Dis(j)
AddEND1:
                Next
AddEND2:
            Next
AddtoR:
            Reslt.Add(S)
        Next
AddEND:
        Return Reslt


    End Function


    ''' <summary>
    ''' Builds a global load vector of length 3*MaxNodeNum that holds the negated force of each
    ''' enabled direction. For node 2, direction 1, that is Re(4)=-Force(1). It also sets the
    ''' processed Enabled flags to False on the passed objects, so a second call on the same list
    ''' yields zeros.
    ''' </summary>
    Shared Function GetOutSupportNodeForce(ByVal MaxNodeNum As Integer, _
                                   ByVal OutSupports As List(Of SupportR)) As Double()

        If OutSupports Is Nothing OrElse OutSupports.Count = 0 Then Return Nothing
        Dim Re(3 * MaxNodeNum - 1) As Double

        Dim Index As Integer
        For i As Integer = 0 To OutSupports.Count - 1
            For j As Integer = 0 To 2
                If OutSupports(i).Enabled(j) = False Then GoTo ENDCAL
                Index = 3 * (OutSupports(i).NodeID - 1) + j
                Re(Index) = -OutSupports(i).Force(j)
                OutSupports(i).Enabled(j) = False
ENDCAL:
            Next

        Next

        Return Re

    End Function

    ''' <summary>
    ''' Returns copied global rows with support stiffness added. Each RowK stores a row from its
    ''' diagonal rightward, so K(0) is the diagonal and K(m) couples to the DOF m places further on.
    ''' Only the upper triangle of the support K is read.
    ''' </summary>
    Shared Function AddSupports(ByVal GK() As RowK, _
                                ByVal Supp As List(Of SupportR)) As RowK()

        If Supp Is Nothing Then Return Nothing
        Dim Gs(UBound(GK)) As RowK
        For i As Integer = 0 To UBound(GK)
            Gs(i) = GK(i).Copy
        Next

        Dim indexGK As Integer
        Dim NodeID As Integer

        For ii As Double = 0 To Supp.Count - 1
            NodeID = Supp(ii).NodeID
            indexGK = 3 * (NodeID - 1)

            ' A node beyond the matrix shows a message and only that support is skipped; the
            ' remaining supports are still added.
            If indexGK + 2 > UBound(GK) Then
                MsgBox("弹性支座定义错误！节点号" & Supp(ii).NodeID & "大于计算结构的最大节点数目")
                GoTo EndThisCal
            End If

            ' The cross terms K(0,1) and K(0,2) are added whenever direction 0 is enabled, even if
            ' directions 1 or 2 are disabled.
            If Supp(ii).Enabled(0) Then
                Gs(indexGK + 0).K(0) += Supp(ii).K(0, 0)
                Gs(indexGK + 0).K(1) += Supp(ii).K(0, 1)
                Gs(indexGK + 0).K(2) += Supp(ii).K(0, 2)
            End If

            If Supp(ii).Enabled(1) Then
                Gs(indexGK + 1).K(0) += Supp(ii).K(1, 1)
                Gs(indexGK + 1).K(1) += Supp(ii).K(1, 2)
            End If


            If Supp(ii).Enabled(2) = False Then
                GoTo AddtoNewR
            End If

            Gs(indexGK + 2).K(0) += Supp(ii).K(2, 2)


AddtoNewR:
EndThisCal:
        Next


        Return Gs

    End Function

    ''' <summary>
    ''' For each support, finds the node with the same NodeID and sets Force(j) = -sum over m of
    ''' K(j,m)*Dis(m) for each enabled j. Example: K=diag(100,200,0) and d=(0.01,0.02,0) give forces
    ''' -1 and -4. A support with no matching node keeps zero Dis and Force and all Enabled flags
    ''' False, because Enabled is only copied on a match.
    ''' </summary>
    Shared Function GetSupportR(ByVal Dis() As NodeDis, _
                                ByVal Supp As List(Of SupportR)) As List(Of SupportR)

        If Supp Is Nothing Then Return Nothing
        If Dis Is Nothing Then Return Nothing
        Dim Reslt As New List(Of SupportR)
        For i As Integer = 0 To Supp.Count - 1
            Dim S As New SupportR With {.NodeID = Supp(i).NodeID, _
                           .Type = Supp(i).Type.Clone, _
                           .Pt = Supp(i).Pt, _
                           .K = Supp(i).K.Clone}
            For ii As Integer = 0 To UBound(Dis)
                If Dis(ii).NodeID = S.NodeID Then
                    For j As Integer = 0 To 2
                        S.Enabled(j) = Supp(i).Enabled(j)
                        If Supp(i).Enabled(j) = False Then GoTo EndCal
                        S.Dis(j) = Dis(ii).Dis(j)
                        S.Force(j) = 0
                        For m As Integer = 0 To 2
                            ' Uses the full row of K against all three displacement components,
                            ' including those of disabled directions.
                            S.Force(j) -= S.K(j, m) * Dis(ii).Dis(m)
                        Next

EndCal:
                    Next
                End If
            Next
            Reslt.Add(S)
        Next

        Return Reslt

    End Function


    ''' <summary>
    ''' Same force recovery from a flat global displacement vector at 3*(NodeID-1)+j. Here Enabled
    ''' is always copied, whether or not a node matches.
    ''' </summary>
    Shared Function GetSupportR(ByVal Dis() As Double, _
                         ByVal Supp As List(Of SupportR)) As List(Of SupportR)

        If Supp Is Nothing Then Return Nothing
        If Dis Is Nothing Then Return Nothing
        Dim Reslt As New List(Of SupportR)
        Dim S As SupportR
        For i As Integer = 0 To Supp.Count - 1
            S = New SupportR With {.NodeID = Supp(i).NodeID, _
                           .Type = Supp(i).Type.Clone, _
                           .Pt = Supp(i).Pt, _
                           .K = Supp(i).K.Clone}
            With S
                Dim j As Integer
                Dim Index As Integer = 3 * (.NodeID - 1)
                For Ii As Integer = 0 To 2
                    .Enabled(Ii) = Supp(i).Enabled(Ii)
                    If Supp(i).Enabled(Ii) = False Then GoTo ENDDis
                    .Dis(Ii) = Dis(Index + Ii)
                    .Force(Ii) = 0
                    For j = 0 To 2
                        .Force(Ii) -= .K(Ii, j) * Dis(Index + j)
                    Next
ENDDis:
                Next
            End With
            Reslt.Add(S)
        Next

        Return Reslt
    End Function

    ''' <summary>
    ''' Turns the prescribed support displacements from ForceSupportDis.GetForce into nodal loads:
    ''' Re(3*(NodeID-1)+Dir) = -K(Dir,Dir)*Dis, using only the diagonal term. Example: node 3, Dir
    ''' 1, K(1,1)=1000, Dis=0.002 give Re(7)=-2. An entry with no stage support at its node leaves
    ''' zero, and a later entry for the same DOF overwrites an earlier one.
    ''' </summary>
    Shared Function GetSupportDisForces(ByVal MaxNodeNum As Integer, _
                             ByVal SupportF As ForceSupportDis.DataF, _
                             ByVal StageSupport As List(Of SupportR)) As Double()

        Dim DataForce As List(Of ForceSupportDis.DataF) _
               = ForceSupportDis.GetForce(SupportF)

        If DataForce Is Nothing OrElse DataForce.Count = 0 Then Return Nothing

        Dim Re(3 * MaxNodeNum - 1) As Double
        Dim Index As Integer
        Dim Dir As Integer
        For i As Integer = 0 To DataForce.Count - 1
            Dir = DataForce(i).Dir
            Index = 3 * (DataForce(i).NodeID - 1) + DataForce(i).Dir
            For ii As Integer = 0 To StageSupport.Count - 1
                If DataForce(i).NodeID = StageSupport(ii).NodeID Then
                    Re(Index) = -StageSupport(ii).K(Dir, Dir) * DataForce(i).Dis
                End If
            Next
        Next

        Return Re

    End Function

    ''' <summary>
    ''' Enables a direction only when its diagonal stiffness is strictly greater than 10. A diagonal
    ''' of 10 or less, including the 10 that GetSupportDis writes into zero diagonals, stays
    ''' disabled.
    ''' </summary>
    Shared Function GetSupportR(ByVal SpData As List(Of SupportData)) As List(Of SupportR)

        If SpData Is Nothing OrElse SpData.Count = 0 Then Return Nothing
        Dim SR As SupportR
        Dim SRL As New List(Of SupportR)
        For i As Integer = 0 To SpData.Count - 1
            SR = New SupportR(SpData(i))
            For ii As Integer = 0 To 2
                If SR.K(ii, ii) > 10 Then
                    SR.Enabled(ii) = True
                Else
                    SR.Enabled(ii) = False
                End If
            Next
            SRL.Add(SR)
        Next

        Return SRL

    End Function
    ''' <summary>
    ''' Solves K·Dis = Force for each support with Maths.Algebra.ResultEquation and replaces Dis. It
    ''' first sets zero diagonal terms of K to 10, and that change stays in the support's K.
    ''' </summary>
    Shared Sub GetSupportDis(ByRef Sps As List(Of SupportR))

        If Sps Is Nothing Then Exit Sub

        For i As Integer = 0 To Sps.Count - 1
            For m As Integer = 0 To 2
                If Sps(i).K(m, m) = 0 Then
                    Sps(i).K(m, m) = 10
                End If
            Next

            Sps(i).Dis = Maths.Algebra.ResultEquation(Sps(i).K, Sps(i).Force)
        Next


    End Sub
    ''' <summary>
    ''' Returns the earlier supports whose node has no support in the current stage. These are the
    ''' same objects, not copies, so GetOutSupportNodeForce's flag changes show up in LastSups.
    ''' </summary>
    Shared Function GetOutSupports(ByVal LastSups As List(Of SupportR), _
                                ByVal StageSups As List(Of SupportR), _
                                ByVal StageID As Integer) As List(Of SupportR)
        Dim reslt As New List(Of SupportR)
        For i As Integer = 0 To LastSups.Count - 1
            Dim iff As Boolean = False
            For ii As Integer = 0 To StageSups.Count - 1
                If StageSups(ii).NodeID = LastSups(i).NodeID Then iff = True : GoTo skp1

            Next
skp1:
            If iff = False Then
                reslt.Add(LastSups(i))
            End If
        Next
        Return reslt

    End Function
    ''' <summary>
    ''' Makes one NodeDis per entry with the value in component Dir only; the other components stay
    ''' zero.
    ''' </summary>
    Shared Function GetNodeDis(ByVal ForceSupF As ForceSupportDis.DataF) As List(Of NodeDis)

        Dim DataDis As List(Of ForceSupportDis.DataF) = _
            ForceSupportDis.GetForce(ForceSupF)
        If DataDis Is Nothing OrElse DataDis.Count = 0 Then Return Nothing
        Dim Nodes As New List(Of NodeDis)
        Dim Nd As NodeDis
        For i As Integer = 0 To DataDis.Count - 1
            Nd = New NodeDis With {.Dis = New Double(2) {}}
            With Nd
                .NodeID = DataDis(i).NodeID
                .Dis(DataDis(i).Dir) = DataDis(i).Dis
            End With
            Nodes.Add(Nd)
        Next

        Return Nodes

    End Function

    ''' <summary>
    ''' Sorts in place by ascending NodeID with an exchange sort: each later element smaller than
    ''' position i is swapped into it. Equal NodeIDs are never swapped with each other.
    ''' </summary>
    Shared Sub OrderSupport(ByVal Sps As List(Of SupportR))

        If Sps Is Nothing Then Exit Sub

        Dim SPR As SupportR

        For i As Integer = 0 To Sps.Count - 2
            For j As Integer = i + 1 To Sps.Count - 1
                If Sps(j).NodeID < Sps(i).NodeID Then
                    SPR = Sps(j)
                    Sps(j) = Sps(i)
                    Sps(i) = SPR
                End If
            Next
        Next

    End Sub

End Class
